' Gera_Nota_Venda_Servicos turns the current user's staged service lines in
' TMP_IMPORTAR_LANCAMENTOS into a service invoice. It checks the quote code, confirms that staged
' services exist and reads the NFS series for the company and branch. It then clears the user's
' non-service staging rows and adds a header row to TBL_NOTAS_FATURAMENTO through an ADO
' recordset, which yields the new CD_LANCAMENTO. Each staged service is copied into
' TBL_NOTAS_FATURAMENTO_SERVICOS with its CME and tax rates, and stored procedures are run for it.
' The linked service orders and quotes are then set to status 2 and have their MD5 rewritten. The
' work depends on the shared connection CnBanco and on Codigo_Usuario, Codigo_Empresa and
' Codigo_Filial, and it leaves its result in Codigo_Pesquisado and CodLancamentoServico.
Imports System.Math
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports MRG.Controls.UI
Imports nMivorio.Feed
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Entities.Orcamentos
Imports Mivorio.Empresarial.Integracoes.BigData
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports WebSupergoi.BarcodeLib
Imports qualeNix.Banco.Utilitarios
Imports Mivorio.Empresarial.Entities.Fiscal
Imports Mivorio.Empresarial.Repositorio.Fiscal
Imports Mivorio.Empresarial.Servicos.Estoque
Imports Mivorio.Empresarial.Servicos.Fiscal
Imports Mivorio.Empresarial.Servicos.Orcamentos
Imports Mivorio.Empresarial.UI.ExtensionClasses


Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when no services are staged and after a completed run. Returns False when
    ''' lbl_Cod is not numeric, when no NFS series is configured, or when a service has no numeric
    ''' CME. It also returns False after any exception, because the Catch block ends without a
    ''' Return and a Boolean function then yields its default of False.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean

        Try

            Dim Stm_SQL As String = ""

            ' lbl_Cod is concatenated into several SQL statements below as the quote number, so a
            ' non-numeric value stops the method before any database work.
            If Not IsNumeric(lbl_Cod.Text) Then

                Return False

            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            Application.DoEvents()

            ' A count of zero means there is nothing to invoice. Codigo_Pesquisado is reset to 0
            ' and True is returned, because having no services counts as success, not as an error.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then

                Codigo_Pesquisado = 0

                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NFS/NFS-e."
            Application.DoEvents()
            ' The series comes from the quote configuration of the current company and branch. An
            ' empty or non-numeric value blocks the invoice before anything is written.
            Dim SerieNotaServicos As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORCAMENTOS",
                                                                 "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            If Not IsNumeric(SerieNotaServicos) Then
                MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbCrLf & "Não Existe Nenhuma Série para NFS/NFS-e Cadastrado. Verifique as Configurações de Orçamentos." & vbCrLf &
                       "[Menu / Faturamento / Orçamentos / Configurações]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            Dim Cd_Lote As String = 0
            Dim Cd_Serie_NF As String = 0
            ' Because this string starts as "0", Trim gives "0" at the check below, so
            ' NR_ORDEM_COMPRA is written as 0 rather than DBNull.
            Dim Nr_Ordem_Compra As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Only rows flagged X_SERVICO = 0 for this user are removed. The read at 180 selects
            ' all of the user's staging rows, so after this delete it mainly sees service rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()
            ' When the branch flag is set, the two server values fill DataSaida and HoraSaida.
            ' Otherwise both strings stay empty and the header gets DBNull for DT_SAIDA and
            ' HR_SAIDA.
            Dim Atual_Data_Saida As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS",
                                                                 "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim DataSaida As String = ""
            Dim HoraSaida As String = ""

            If Atual_Data_Saida Then

                DataSaida = Busca_DataHora_Servidor(1)
                HoraSaida = Busca_DataHora_Servidor(3)
            End If

            Verifica_Importa_Obs_Item(Me, 0)

            Ajusta_NrItens()

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal de Serviço."
            Application.DoEvents()
            ' DtAtual feeds DT_CADASTRO and DT_ATUALIZACAO, while DT_EMISSAO takes Dt_Servidor
            ' instead.
            Dim DtAtual As String = Busca_DataHora_Servidor(4)
            Dim CodigoLancamento As String = ""
            ' CInt throws if the configuration row or its value is missing. The Catch block then
            ' handles the error and the method returns False.
            Dim CdIndPres As Integer = CInt(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                                               "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""))
            ' The filter CD_LANCAMENTO = 0 opens a client-side recordset that has the table's
            ' columns, so AddNew can build the header row. After Update, CD_LANCAMENTO is read
            ' back from the same record and becomes the key for every later step.
            Dim objRs_NF As New Recordset
            With objRs_NF
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Stm_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = 0)"
                .Open(Stm_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Stm_SQL = String.Empty
                .AddNew()
                .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_CLIENTE").Value = txt_Cliente.Text
                .Fields("CD_STATUS").Value = 1
                .Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("CD_FRETE").Value = txt_Frete.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("CD_SERIE_NF").Value = SerieNotaServicos
                .Fields("CD_ORIGEM_DADOS").Value = 18 'NOTA DE SERVIÇOS
                If Trim(DataSaida) <> "" Then
                    .Fields("DT_SAIDA").Value = DataSaida
                Else
                    .Fields("DT_SAIDA").Value = DBNull.Value
                End If
                If Trim(HoraSaida) <> "" Then
                    .Fields("HR_SAIDA").Value = HoraSaida
                Else
                    .Fields("HR_SAIDA").Value = DBNull.Value
                End If
                ' Each optional code is stored only when its text is numeric. A blank or
                ' non-numeric box becomes DBNull rather than a failed conversion.
                If IsNumeric(txtObraCabecalho.Text) Then
                    .Fields("CD_OBRA").Value = txtObraCabecalho.Text
                Else
                    .Fields("CD_OBRA").Value = DBNull.Value
                End If
                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                End If
                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text
                Else
                    .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                End If
                If IsNumeric(lbl_Pessoa_Compradora.Text) Then
                    .Fields("CD_ENTIDADE_AUTORIZADA").Value = lbl_Pessoa_Compradora.Text
                Else
                    .Fields("CD_ENTIDADE_AUTORIZADA").Value = DBNull.Value
                End If
                .Fields("DT_EMISSAO").Value = Dt_Servidor
                .Fields("DT_CADASTRO").Value = DtAtual
                .Fields("DT_ATUALIZACAO").Value = DtAtual
                If Trim(Nr_Ordem_Compra) <> "" Then
                    .Fields("NR_ORDEM_COMPRA").Value = Nr_Ordem_Compra
                Else
                    .Fields("NR_ORDEM_COMPRA").Value = DBNull.Value
                End If
                ' Single quotes are removed from the observation text. The header's DS_OBS is
                ' extended later by string concatenation at 300.
                .Fields("DS_OBS").Value = Replace(txt_OBS.Text, "'", "")
                .Fields("NR_IND_PRES").Value = CdIndPres

                ' The value -1 passed here is what gets compared below. Only a value of 0 or
                ' greater is written, so the column is left unset otherwise.
                Dim usuarioAutorizou As Integer = Funcoes.retornarValorConsulta(Of Integer)("SELECT CD_USUARIO_AUTORIZOU_DESCONTO FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text & "", -1, False)

                If (usuarioAutorizou >= 0) Then

                    .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = usuarioAutorizou
                End If

                .Update()
                CodigoLancamento = .Fields("CD_LANCAMENTO").Value
                .Close()
            End With
            objRs_NF = Nothing

            Dim DsObsCabe As String = ""
            ' All item, status and hash steps run only when the header insert returned a numeric
            ' key.
            If IsNumeric(CodigoLancamento) Then

                Dim objRs_TMP_IMPORTAR_LANCAMENTOS As New Recordset
                ' objRs_TMP is reused for each material lookup in the loop. It is closed before
                ' each reopen and again after each read.
                Dim objRs_TMP As New Recordset
                With objRs_TMP
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                With objRs_TMP_IMPORTAR_LANCAMENTOS
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Ordering by CD_IMPORTACAO keeps the rows of one import together. The change
                    ' check at 288 depends on this, so each service order is handled once and not
                    ' again for each of its rows.
                    Stm_SQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRs_TMP_IMPORTAR_LANCAMENTOS, Stm_SQL)
                    Stm_SQL = String.Empty

                    If .RecordCount > 0 Then

                        ' CD_ITEM numbers the invoice items from 1 and grows only when a service
                        ' row is inserted. For example, three service rows become items 1, 2 and
                        ' 3, whatever CD_ITEM they had in staging.
                        Dim CD_ITEM As Integer = 1
                        .MoveFirst()
                        Dim Cd_Cme As String = ""
                        Dim DS_Cme As String = ""

                        ' CLng throws on a non-numeric client code. The client's UF is compared
                        ' with the branch UF shown in the main form's status bar to choose between
                        ' the material's CME columns.
                        Dim Sg_UF_Cliente As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES",
                                                                         String.Format("CD_ENTIDADE = {0}", CLng(txt_Cliente.Text)), "", "")
                        Dim Sg_UF_Filial As String = frm_Principal.st_UF.Text

                        Do Until .EOF

                            If .Fields("X_SERVICO").Value = True Then
                                ' The CME code and description are first taken from the staged row
                                ' itself. The material register is consulted only when that code
                                ' is not numeric.
                                Cd_Cme = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " &
                                                            .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                DS_Cme = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " &
                                                            .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                If Not IsNumeric(Cd_Cme) Then

                                    With objRs_TMP
                                        If .State = ObjectStateEnum.adStateOpen Then .Close()

                                        Stm_SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF" & " FROM DBO.SEL_MATERIAIS" & " WHERE (CD_MATERIAL = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_MATERIAL").Value & ")"
                                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRs_TMP, Stm_SQL)
                                        Stm_SQL = String.Empty

                                        ' If the client and branch have the same UF, the _DUF
                                        ' columns are used; if not, the _FUF columns are used. For
                                        ' example, client UF equal to branch UF takes CD_CME_DUF,
                                        ' and a NULL in the chosen column leaves "", which fails
                                        ' the check at 239.
                                        If Sg_UF_Cliente = Sg_UF_Filial Then
                                            If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                Cd_Cme = .Fields("CD_CME_DUF").Value
                                            Else
                                                Cd_Cme = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                DS_Cme = .Fields("DS_CME_DUF").Value
                                            Else
                                                DS_Cme = ""
                                            End If
                                        Else
                                            If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                Cd_Cme = .Fields("CD_CME_FUF").Value
                                            Else
                                                Cd_Cme = ""
                                            End If
                                            If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                DS_Cme = .Fields("DS_CME_FUF").Value
                                            Else
                                                DS_Cme = ""
                                            End If
                                        End If
                                        .Close()
                                    End With

                                End If

                                ' Without a numeric CME the run stops with False. The header row
                                ' and any items inserted for earlier rows are already in the
                                ' database at this point.
                                If Not IsNumeric(Cd_Cme) Then
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf &
                                           "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    .Close()
                                    objRs_TMP_IMPORTAR_LANCAMENTOS = Nothing
                                    Return False
                                End If
                            End If

                            ' The three rates are reset to the comma-decimal string "0,00" for
                            ' every row, whether CD_IMPORTACAO is numeric or not.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then

                                Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"

                            Else

                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If

                            If .Fields("X_SERVICO").Value = True Then

                                ' This call sits between the reset above and the INSERT, so
                                ' whatever it leaves in the Aliquota_ variables is what the insert
                                ' stores.
                                Get_Aliquota_Impostos(Cd_Cme, objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()
                                ' The item is copied from staging by user and CD_ITEM. CD_VENDEDOR
                                ' falls back to the header's vendor when it is 0 or less,
                                ' VL_BASE_ISS is set to VL_TOTAL, and quotes in DS_Cme are
                                ' doubled. Each rate is passed through CDbl and then has its comma
                                ' replaced by a dot for the SQL literal, so 2,5 becomes 2.5.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO,          CD_ITEM,             CD_VENDEDOR,                                                                      CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME," &
                                                "      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE," &
                                                " PR_COMISSAO, DT_ATUALIZACAO, VL_CUSTO_OS, VL_DESCONTO_ITEM, PR_DESCONTO_ITEM, CD_USUARIO_AUTORIZOU_DESCONTO)" &
                                                "SELECT                                      " & CodigoLancamento & ", " & CD_ITEM & ", CASE WHEN CD_VENDEDOR > 0 THEN CD_VENDEDOR ELSE " & CLng(txt_Vendedor.Text) & " END, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Cme & ", '" & Replace(DS_Cme, "'", "''") & "'," &
                                                " NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS," &
                                                "                PR_COMISSAO, GETDATE(),      VL_CUSTO_OS, VL_DESCONTO     , PR_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO     FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_ITEM").Value & "")

                                ' Runs for each inserted item, using the invoice key and the item
                                ' number just written.
                                Lei_Transparencia_Servicos(Me, "", CodigoLancamento, CD_ITEM)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                Application.DoEvents()
                                ' The stored procedure gets the invoice, the item number, the CME
                                ' and the material, so it must run after the INSERT has created
                                ' that item row.
                                CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & CodigoLancamento & ", " & CD_ITEM & ", " & Cd_Cme & ", " & objRs_TMP_IMPORTAR_LANCAMENTOS.Fields("CD_MATERIAL").Value)

                                ' The counter advances only after both item procedures have run,
                                ' so they receive the same item number as the INSERT.
                                CD_ITEM += 1

                            End If

                            ' DsObsCabe holds the last CD_IMPORTACAO handled. For example, rows
                            ' with imports 15, 15 and 22 set orders 15 and 22 to status 2 and
                            ' append " 15 " and then " 22 " to DS_OBS.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then

                                If DsObsCabe <> .Fields("CD_IMPORTACAO").Value.ToString Then

                                    DsObsCabe = .Fields("CD_IMPORTACAO").Value

                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & DsObsCabe)

                                    ' The MD5 is rewritten right after the status change, so it
                                    ' reflects the updated service order row.
                                    Procedures.GravarMD5(String.Format("CD_ORDEM = {0}", DsObsCabe), "TBL_ORDEM_SERVICO", "")

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & DsObsCabe & " ' WHERE CD_LANCAMENTO = " & CodigoLancamento)

                                End If

                            End If

                            Application.DoEvents()

                            .MoveNext()

                        Loop

                        ' Runs once after the loop, when every DS_OBS append to the header has
                        ' already been made.
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CodigoLancamento), "TBL_NOTAS_FATURAMENTO", "")

                    End If

                    .Close()
                End With

                objRs_TMP_IMPORTAR_LANCAMENTOS = Nothing
                objRs_TMP = Nothing

                ' objRs serves both link queries below and is closed before the second one is
                ' opened.
                Dim objRs As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()
                With objRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Here lbl_Cod is matched as the quote number. When the quote is linked to a
                    ' service order, it is set to status 2 and rehashed.
                    Stm_SQL = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRs, Stm_SQL)
                    Stm_SQL = String.Empty
                    If .RecordCount > 0 Then
                        Do Until .EOF
                            If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                                GravarMD5(String.Format("CD_ORCAMENTO = {0}", .Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                            End If
                            .MoveNext()
                        Loop
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                    Application.DoEvents()
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    ' The reverse link also gets status 2: the quote referenced by a service order
                    ' that points to lbl_Cod.
                    Stm_SQL = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRs, Stm_SQL)
                    Stm_SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' Only the first service order row returned is examined here.
                        If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                            Application.DoEvents()
                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)

                            GravarMD5(String.Format("CD_ORCAMENTO = {0}", .Fields("CD_ORCAMENTO").Value), "TBL_ORCAMENTOS", "")

                        End If
                    End If
                    .Close()
                End With
                objRs = Nothing

                ' CodLancamentoServico is set only when a header was created. Codigo_Pesquisado
                ' below is assigned on every path that reaches it.
                CodLancamentoServico = CodigoLancamento

            End If

            ' On a normal run this holds the new invoice key. If the header insert gave no numeric
            ' key, it receives the empty string.
            Codigo_Pesquisado = CodigoLancamento

            Return True

        Catch ex As Exception

            ' The error is passed on with the method name. Execution then leaves the function
            ' without a Return, so the result is False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

End Class
