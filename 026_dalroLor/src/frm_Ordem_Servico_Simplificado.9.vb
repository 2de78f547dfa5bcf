' Turns the service lines a user has staged in TMP_IMPORTAR_LANCAMENTOS for the form's service
' order into a service invoice in TBL_NOTAS_FATURAMENTO. Gera_Nota_Venda_Servicos first checks the
' order code and the NFS series, then writes one header row. It then walks the staged rows in
' CD_IMPORTACAO order: for each service it resolves a CME code, inserts it as a numbered item and
' runs the tax procedure on it. Each distinct imported order it meets is given status 2 and
' recorded in the invoice observations, and afterwards the linked budgets also get status 2. The
' new invoice key is left in Codigo_Pesquisado for the caller, and progress is shown in the main
' form's status bar throughout.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports MRG.Controls.UI
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports nMivorio.Feed
Imports nMivorio.ServicosBancarios
Imports calviFen.DeclaracaoImportacao


Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Funções Diversas"
#Region "Gera Nota de Venda de Serviços"
    ''' <summary>
    ''' Returns True when the invoice was created or when nothing was staged. Returns False on a
    ''' non-numeric order code, a missing NFS series or a service without CME. Statements run one by
    ''' one on ConexaoBd.CnBanco and this method opens no transaction around them, so rows already
    ''' written before a False return stay in the database.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean
        Try
            Dim Sql As String = ""

            ' lbl_Cod.Text is the service order code and is concatenated unquoted into later SQL,
            ' so a non-numeric value stops here before any write.
            If Not IsNumeric(lbl_Cod.Text) Then Return False

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            ' DoEvents lets the status text repaint before the next blocking database call, and
            ' also processes any other pending window events in the meantime.
            Application.DoEvents()

            ' Only rows flagged X_SERVICO = 1 for the current user count. With none, the method
            ' reports success with Codigo_Pesquisado set to 0, which tells the caller that no
            ' invoice was made.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Codigo_Pesquisado = 0
                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NFS/NFS-e."
            Application.DoEvents()
            ' The series comes from the service order settings of the current company and branch;
            ' without a numeric value no header can be written, so the method stops with a
            ' message.
            Dim Cd_Serie_NFS As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            If Not IsNumeric(Cd_Serie_NFS) Then
                MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbCrLf & _
                       "Não Existe Nenhuma Série para NFS/NFS-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbCrLf & _
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            Dim Cd_CFOP As String
            Dim Cd_CFOP_Id As String
            Dim Cd_CFOP_Entrada As String

            Cd_CFOP = 0
            Cd_CFOP_Id = 0
            Cd_CFOP_Entrada = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Non-service staged rows of this user are removed before Ajusta_NrItens, so the loop
            ' below reads only what remains; every statement filters on CD_USUARIO, so other
            ' users' staged rows are untouched.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal de Serviço."
            Application.DoEvents()

            ' One server timestamp fills the emission, creation and update dates, so the three
            ' always agree.
            Dim Dt_Emissao As String = Busca_DataHora_Servidor(4)
            Dim Cd_Lancamento As String = ""

            ' The Get_IE_ST_Entidade result for the client code is stored unchanged in NR_IE_ST.
            Dim Nr_IE_ST As Object = Get_IE_ST_Entidade(txt_Cliente.Text, Codigo_Empresa, Codigo_Filial, Me)
            ' The NR_IND_PRES value is copied from the invoice settings of the same company and
            ' branch.
            Dim Cd_Indicador_Presenca As Integer = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            Dim Rst_Lancamento As Recordset
            Rst_Lancamento = New Recordset
            With Rst_Lancamento
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The filter only opens the table's columns so that AddNew can build a new row;
                ' the key is read back after Update.
                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = ""
                .AddNew()
                .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("CD_STATUS").Value = 1
                .Fields("CD_ORDEM_SERVICO").Value = lbl_Cod.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_FRETE").Value = 1
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("CD_SERIE_NF").Value = Cd_Serie_NFS
                .Fields("DT_EMISSAO").Value = Dt_Emissao
                .Fields("DT_CADASTRO").Value = Dt_Emissao
                .Fields("DT_ATUALIZACAO").Value = Dt_Emissao
                ' Observations are stored with accents removed.
                .Fields("DS_OBS").Value = UtilitarioTexto.RemoverAcentos(txt_OBS.Text, Nothing)
                .Fields("NR_IE_ST").Value = Nr_IE_ST
                ' Currency and quotation are written together, and only when the currency field
                ' holds a number; the rate is MoedaCliente's last quotation.
                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                    .Fields("VL_COTACAO").Value = MoedaCliente.Vl_Ultima_Cotacao
                End If
                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                End If
                .Fields("NR_IND_PRES").Value = Cd_Indicador_Presenca
                .Update()
                ' This key links every later item, procedure call and observation update to the
                ' invoice. If it is not numeric, the whole item block is skipped and
                ' Codigo_Pesquisado receives it unchanged.
                Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                .Close()
            End With

            ' Holds the last CD_IMPORTACAO handled, so the per-order work below runs once per
            ' distinct value.
            Dim StrImportacao As String = ""

            If IsNumeric(Cd_Lancamento) Then

                Dim Rst_Servicos As Recordset
                Dim Rst_Servicos_Verificar As Recordset

                ' This recordset is reopened for each service row to read that material's CME
                ' defaults and subgroup from SEL_MATERIAIS.
                Rst_Servicos_Verificar = New Recordset
                With Rst_Servicos_Verificar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Rst_Servicos = New Recordset
                With Rst_Servicos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Ordering by CD_IMPORTACAO keeps the rows of one imported order together,
                    ' which the change check on StrImportacao depends on. For example, values 15,
                    ' 15, 22 trigger the order update for 15 and then for 22, once each.
                    Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Servicos, Sql)
                    Sql = ""
                    If .RecordCount > 0 Then
                        Dim Item As Integer = 1
                        .MoveFirst()
                        Dim Cd_CME As String = ""
                        Dim Ds_CME As String = ""
                        Dim Cd_Est_Cliente As String = ""
                        Dim Cd_Est_Filial As String = ""
                        Dim PlacaKmGravada As Boolean = False
                        ' Both UFs are looked up through the header just written, so this has to
                        ' come after the header insert. When they are equal the DUF columns are
                        ' used; otherwise the FUF columns are used.
                        Cd_Est_Cliente = Busca_UF_Cliente(Cd_Lancamento)
                        Cd_Est_Filial = Busca_UF_Filial(Cd_Lancamento)
                        Do Until .EOF
                            'Não é Serviço Não Gera a Nota 
                            If .Fields("X_SERVICO").Value = True Then
                                With Rst_Servicos_Verificar
                                    ' The recordset is closed if the previous row left it open,
                                    ' because ADO raises an error when Open is called on an open
                                    ' Recordset.
                                    If .State = ADODB.ObjectStateEnum.adStateOpen = True Then
                                        .Close()
                                    End If
                                    Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Servicos.Fields("CD_MATERIAL").Value & ")"
                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Servicos_Verificar, Sql)
                                    Sql = ""
                                    'VERIFICA NATUREZA ESTOQUE E CFOP
                                    If Cd_Est_Cliente = Cd_Est_Filial Then
                                        Cd_CME = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {0} AND CD_EMPRESA = {1}", Rst_Servicos.Fields("CD_MATERIAL").Value, Codigo_Empresa), 0, False)
                                        If Cd_CME = 0 Then
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Cd_CME = .Fields("CD_CME_DUF").Value
                                            Else
                                                Cd_CME = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_DUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {0}", Rst_Servicos_Verificar.Fields("CD_SUBGRUPO").Value), 0, False)
                                                If Cd_CME = 0 Then
                                                    Cd_CME = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_DUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}", Codigo_Filial), 0, False)
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' The same fallback chain, using the FUF columns because
                                        ' the client and branch UFs differ.
                                        Cd_CME = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {0} AND CD_EMPRESA = {1}", Rst_Servicos.Fields("CD_MATERIAL").Value, Codigo_Empresa), 0, False)
                                        If Cd_CME = 0 Then
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Cd_CME = .Fields("CD_CME_FUF").Value
                                            Else
                                                Cd_CME = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_FUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {0}", Rst_Servicos_Verificar.Fields("CD_SUBGRUPO").Value), 0, False)
                                                If Cd_CME = 0 Then
                                                    Cd_CME = retornarValorConsulta(Of Integer)(String.Format("SELECT CD_CME_FUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}", Codigo_Filial), 0, False)
                                                End If
                                            End If
                                        End If
                                    End If
                                    .Close()
                                End With
                                ' A CME that is still empty or 0 after the whole chain aborts the
                                ' invoice, with a message naming the service.
                                If Not IsNumeric(Cd_CME) OrElse Val(Cd_CME) = 0 Then
                                    MsgBox("Natureza do Estoque do Serviço: " & Rst_Servicos.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Rst_Servicos.Close()
                                    Rst_Servicos = Nothing
                                    Return False
                                End If
                            End If
                            ' The three withholding rates are shared fields reset to "0,00" on
                            ' every row, so nothing carries over from an earlier row; the INSERT
                            ' reads them only after Get_Aliquota_Impostos has run.
                            If IsNumeric(Rst_Servicos.Fields("CD_IMPORTACAO").Value) Then
                                Dim Ds_Aliquota_ICMS_Empresa As Object = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & Rst_Servicos.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Servicos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            Else
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If

                            'Esta marcado como serviço
                            If Rst_Servicos.Fields("X_SERVICO").Value = True Then
                                ' Receives the CME resolved above and the material, and runs
                                ' before the INSERT that reads Aliquota_IRRF, Aliquota_INSS and
                                ' Aliquota_CSLL.
                                Get_Aliquota_Impostos(Cd_CME, Rst_Servicos.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                ' Copies the staged row matching this user and its CD_ITEM into
                                ' the invoice services under the sequential Item number, with
                                ' VL_TOTAL also filling VL_BASE_ISS. Each rate goes through CDbl,
                                ' and its comma is swapped for a dot so SQL reads a decimal: under
                                ' a comma-decimal culture, "1,50" becomes 1.5, prints as "1,5" and
                                ' is sent as 1.5.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " & _
                                                        "(CD_LANCAMENTO, " & _
                                                        "CD_ITEM, " & _
                                                        "CD_VENDEDOR, " & _
                                                        "CD_SERVICO, " & _
                                                        "CD_USUARIO, " & _
                                                        "CD_USUARIOAT, " & _
                                                        "CD_CME, " & _
                                                        "DS_CME, " & _
                                                        "NR_QUANTIDADE, " & _
                                                        "VL_UNITARIO, " & _
                                                        "VL_TOTAL, " & _
                                                        "VL_BASE_ISS, " & _
                                                        "AL_ISS, " & _
                                                        "AL_IRRF, " & _
                                                        "AL_INSS, " & _
                                                        "AL_CSLL, " & _
                                                        "DS_SERVICO, " & _
                                                        "DS_UNIDADE, " & _
                                                        "PR_COMISSAO, " & _
                                                        "PR_DESCONTO_ITEM, " & _
                                                        "VL_DESCONTO_ITEM, " & _
                                                        "DS_INFO_ADICIONAL_NFE, " & _
                                                        "DT_ATUALIZACAO, " & _
                                                        "VL_UNITARIO_MOEDA, " & _
                                                        "VL_TOTAL_MOEDA)" & _
                                                        "SELECT " & _
                                                        Cd_Lancamento & ", " & _
                                                        Item & ", " & _
                                                        "CD_VENDEDOR, " & _
                                                        "CD_MATERIAL, " & _
                                                        Codigo_Usuario & ", " & _
                                                        Codigo_Usuario & ", " & _
                                                        Cd_CME & ", " & _
                                                        "'" & Ds_CME & "', " & _
                                                        "NR_QUANTIDADE, " & _
                                                        "VL_UNITARIO, " & _
                                                        "VL_TOTAL, " & _
                                                        "VL_TOTAL, " & _
                                                        "AL_ISS, " & _
                                                        Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & _
                                                        Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & _
                                                        Replace(CDbl(Aliquota_CSLL), ",", ".") & ", " & _
                                                        "DS_MATERIAL, " & _
                                                        "DS_UNIDADE, " & _
                                                        "PR_COMISSAO, " & _
                                                        "PR_DESCONTO, " & _
                                                        "VL_DESCONTO, " & _
                                                        "DS_OBS, " & _
                                                        "GETDATE(), " & _
                                                        "VL_UNITARIO_MOEDA, " & _
                                                        "VL_TOTAL_MOEDA " & _
                                                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                                        "WHERE " & _
                                                        "CD_USUARIO = " & Codigo_Usuario & " AND " & _
                                                        "CD_ITEM = " & .Fields("CD_ITEM").Value & "")

                                ' This call and the tax procedure both address the item by
                                ' Cd_Lancamento and the current Item. They must therefore run
                                ' after the INSERT and before Item is incremented.
                                Lei_Transparencia_Servicos(Me, "", Cd_Lancamento, Item)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                Application.DoEvents()
                                ' Besides the invoice and item, the procedure receives the CME and
                                ' the material chosen above for this row.
                                ConexaoBd.CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Cd_Lancamento & ", " & Item & ", " & Cd_CME & ", " & .Fields("CD_MATERIAL").Value)

                                Item += 1

                                ' When X_Reprocessar_IRRF_NF is set, Reprocessar_IRRF_Retido runs
                                ' for the invoice after each service item is written.
                                If X_Reprocessar_IRRF_NF Then
                                    Reprocessar_IRRF_Retido(Cd_Lancamento)
                                End If

                            End If

                            Dim PlacaKmOS As String = ""
                            ' The plate/km text is applied once per invoice, on the first loop row
                            ' whatever its X_SERVICO, guarded by PlacaKmGravada. The UPDATE strips
                            ' ' Ordem de Serviço Nr' from DS_OBS, then adds a line break and the
                            ' accent-free text with single quotes doubled for the SQL literal.
                            If utilizaPlacaKmObsOS AndAlso Not PlacaKmGravada Then
                                PlacaKmGravada = True
                                PlacaKmOS = BuscarPlacaKmOrdemServico(lbl_Cod.Text)
                                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_FATURAMENTO SET DS_OBS = REPLACE(DS_OBS, ' Ordem de Serviço Nr', '') + CHAR(13)+CHAR(10) +'{0}' WHERE CD_LANCAMENTO = {1}", Replace(UtilitarioTexto.RemoverAcentos(PlacaKmOS, Nothing), "'", "''"), Cd_Lancamento))

                            End If

                            If IsNumeric(Rst_Servicos.Fields("CD_IMPORTACAO").Value) Then
                                ' Fires when CD_IMPORTACAO differs from the last value handled;
                                ' the comparison is made on text because StrImportacao is a
                                ' String.
                                If StrImportacao <> .Fields("CD_IMPORTACAO").Value.ToString Then
                                    StrImportacao = .Fields("CD_IMPORTACAO").Value

                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    ' The imported service order gets status 2, and GravarMD5 is
                                    ' called for that same row right after the update.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & StrImportacao)
                                    GravarMD5(String.Format("CD_ORDEM = {0}", StrImportacao), "TBL_ORDEM_SERVICO", "")

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    Dim StrAtualizaObs As String = ""
                                    ' The 'importado ordem de servico' note is appended only when
                                    ' the plate/km text is not in use, so the two observation
                                    ' styles never mix on one invoice.
                                    If Not utilizaPlacaKmObsOS Then
                                        StrAtualizaObs = String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' importado ordem de servico {0}' WHERE CD_LANCAMENTO = {1}", StrImportacao, Cd_Lancamento)
                                        ConexaoBd.CnBanco.Execute(StrAtualizaObs)
                                    End If
                                End If
                            End If

                            Application.DoEvents()

                            ' Advancing here covers every row, service or not, so the loop ends
                            ' only at EOF or on the CME abort above.
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End With

                Rst_Servicos = Nothing
                Rst_Servicos_Verificar = Nothing
                ' GravarMD5 on the header runs after the loop, once every DS_OBS update on it has
                ' been made.
                GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cd_Lancamento), "TBL_NOTAS_FATURAMENTO", "")

                Dim Rst_Orcamentos As Recordset = New Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()

                ' First pass: each budget whose CD_ORDEM_SERVICO is this form's order gets status
                ' 2, followed by GravarMD5 on that budget.
                With Rst_Orcamentos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORDEM_SERVICO = " & lbl_Cod.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Orcamentos, Sql)
                    Sql = ""
                    If .RecordCount > 0 Then
                        Do While Not .EOF
                            If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)
                                GravarMD5(String.Format("CD_ORCAMENTO = {0}", Rst_Orcamentos.Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")
                            End If
                            .MoveNext()
                        Loop
                    End If
                End With

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()

                ' Closed here so that the same Recordset object can be reopened for the second
                ' query.
                If Rst_Orcamentos.State = ADODB.ObjectStateEnum.adStateOpen = True Then
                    Rst_Orcamentos.Close()
                End If

                ' Second pass: the budget referenced by the order's own CD_ORCAMENTO also gets
                ' status 2. A budget linked both ways simply receives the same update twice.
                With Rst_Orcamentos
                    Sql = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = " & lbl_Cod.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Orcamentos, Sql)
                    Sql = ""
                    If Rst_Orcamentos.RecordCount > 0 Then
                        If IsNumeric(Rst_Orcamentos.Fields("CD_ORCAMENTO").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & Rst_Orcamentos.Fields("CD_ORCAMENTO").Value & "] Vinculado."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & Rst_Orcamentos.Fields("CD_ORCAMENTO").Value)
                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Rst_Orcamentos.Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")
                        End If
                    End If
                    Rst_Orcamentos.Close()
                End With

                Rst_Orcamentos = Nothing

            End If

            ' The caller reads Codigo_Pesquisado to find the invoice just generated.
            Codigo_Pesquisado = Cd_Lancamento

            Return True

        Catch ex As Exception
            ' After Trata_Erros reports the error, control leaves the Try without a Return, so the
            ' function yields False, the Boolean default.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
#End Region
#End Region
End Class
