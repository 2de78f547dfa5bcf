' Turns the service items the current user has staged in TMP_IMPORTAR_LANCAMENTOS into one service
' invoice for the service order shown on the form. Gera_Nota_Venda_Servicos checks the order code
' and the staged rows, reads the default NFS series, removes staged rows with X_SERVICO = 0, and
' inserts the invoice header. It then walks the staged rows, resolving a CME code for each
' service, inserting the invoice line and running the tax procedure on it. Afterwards it sets the
' source service orders and their linked budgets to status 2, records MD5s through GravarMD5, and
' leaves the new invoice code in Codigo_Pesquisado. Every statement goes through the shared
' CnBanco connection, and status text is pushed to frm_Principal between steps.
#Region "[Imports]"

Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.Shared
Imports MRG.Controls.Search
Imports dalroLor.Faturamento.Documentos.Itens
Imports dalroLor.Financeiro.Moedas
Imports dalroLor.RelatorioPersonalizado
Imports dalroLor.Relatórios
Imports dalroLor_DDA.SqlConnection
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities.Entidade
Imports Mivorio.Empresarial.Repositories
Imports Mivorio.Empresarial.UI.Paineis
Imports Mivorio.Empresarial.Utilitarios.UtilitarioDatas
Imports Mivorio.Empresarial.Utilitarios.UtilitarioTexto
Imports Mivorio.Empresarial.ViewModels
Imports Mivorio.SuporteOnline

#End Region

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "[Variaveis]"

#End Region

#Region "[Rotinas]"

    ''' <summary>
    ''' Returns False for a non-numeric order code, a missing NFS series or a service without a CME.
    ''' It returns True with Codigo_Pesquisado = 0 when no service is staged, and True with the new
    ''' invoice code otherwise. When an exception is caught, the function ends without a Return, so
    ''' it yields the default False.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean
        Try
            Dim SQL As String = ""

            ' lbl_Cod is concatenated unquoted into the header insert and the budget queries
            ' further down, so only a numeric code may pass.
            If IsNumeric(lbl_Cod.Text) = False Then
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            ' DoEvents lets the status bar repaint before the database calls that follow.
            Application.DoEvents()

            'Se não tem itens importados então sai da função
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                ' Zero in Codigo_Pesquisado together with True separates the case where nothing is
                ' to be invoiced from a failure.
                Codigo_Pesquisado = 0
                Return True
            End If

            Dim Qt_Itens As Integer = 1

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NFS/NFS-e."
            Application.DoEvents()

            ' Any non-numeric result from Busca_Campo_Tabela is treated as a missing series, and
            ' the method stops before anything is written.
            Dim Codigo_Serie As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NFS", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            If Not IsNumeric(Codigo_Serie) Then
                MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbNewLine &
                       "Não Existe Nenhuma Série para NFS/NFS-e Cadastrado. Verifique as Configurações de Ordem de Serviço." & vbNewLine &
                       "[Menu / Faturamento / Ordem de Serviço / Configurações]", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Return False
            End If

            ' These are String variables holding "0". Codigo_Lancamento is overwritten by the
            ' identity read after the header insert.
            Dim Codigo_Lancamento As String = 0
            Dim Codigo_OrdemServico As String = 0
            Dim Codigo_Orcamento As String = 0

#Region "[Exclui Itens não Importados]"

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows with X_SERVICO = 0 are removed, so other users' staging stays
            ' intact. The delete runs before Ajusta_NrItens and before any invoice row is written.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            Ajusta_NrItens()

#End Region

#Region "[Gera Nota de Serviço]"

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal de Serviço."
            Application.DoEvents()

            ' The result is assigned to an Integer, so a non-numeric value raises a conversion
            ' error that the Catch block handles.
            Dim Codigo_IndPres As Integer = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' The header gets status 1 and freight 1. Emission and competence dates are GETDATE in
            ' style 112 (yyyymmdd). The CLng calls on the text boxes throw on non-numeric input,
            ' which ends in the Catch block. Accents are removed from the notes and single quotes
            ' are doubled. Currency, exchange rate and indicating seller become NULL when not
            ' numeric, and a rate such as "5,1234" is written as 5.1234.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (" &
                            "    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,                   CD_SERIE_NF,      CD_STATUS,    CD_ORDEM_SERVICO,        CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,      CD_FRETE,    CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_CADASTRO, DT_ATUALIZACAO,      DS_OBS                                                    , CD_MOEDA                                                                 , VL_COTACAO, CD_VENDEDOR_INDICADOR,                                                                                                                                                                                             NR_IND_PRES, DT_COMPETENCIA)" &
                            "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & CLng(txt_Cliente.Text) & ",  " & Codigo_Serie & ", 1,        " & lbl_Cod.Text & ", " & CLng(txt_Carteira.Text) & ", " & CLng(txt_FrPagto.Text) & ", 1,       " & CLng(txt_Vendedor.Text) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),      '" & Replace(RemoverAcentos(txt_OBS.Text, Nothing), "'", "''") & "', " & If(IsNumeric(txt_Moeda.Text), txt_Moeda.Text, "NULL") & ", " & If(IsNumeric(MoedaCliente.Vl_Ultima_Cotacao), Replace(MoedaCliente.Vl_Ultima_Cotacao, ",", "."), "NULL") & "," & If(IsNumeric(txt_Vendedor_Indicador_Venda.Text), txt_Vendedor_Indicador_Venda.Text, "NULL") & "," & Codigo_IndPres & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10))")

#Region "[Registra Codigo Lancamento da Nota de Serviço]"

            ' This is read right after the header insert, so the code refers to the header just
            ' created. Every later line, tax call and update keys on it.
            Codigo_Lancamento = Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' The header's MD5 is recorded here and again after the lines and notes have changed
            ' it.
            GravarMD5($"CD_LANCAMENTO = {Codigo_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")

#End Region

#End Region

            Dim Ordem_Servico_Anterior As String = ""

            If IsNumeric(Codigo_Lancamento) Then
                Dim Rst_Ordem_Servico As Recordset = New Recordset
                Dim Rst_Material As Recordset = New Recordset

                ' Rst_Material is reused for each service row. It is opened and closed once per
                ' row.
                Rst_Material.ActiveConnection = CnBanco
                Rst_Material.CursorLocation = CursorLocationEnum.adUseClient

#Region "[Busca Materiais para Localizar a CME]"

                With Rst_Ordem_Servico
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Ordering by CD_IMPORTACAO keeps rows from the same service order together.
                    ' The status update further down relies on this, because it only reacts when
                    ' the code changes from one row to the next.
                    SQL = "SELECT " &
                            "CD_LANCAMENTO, " &
                            "CD_ITEM, " &
                            "CD_IMPORTACAO, " &
                            "CD_TIPO_DOCUMENTO, " &
                            "DS_MATERIAL, " &
                            "CD_MATERIAL, " &
                            "X_SERVICO " &
                            "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                            "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                            "ORDER BY CD_IMPORTACAO"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Ordem_Servico, SQL)

                    SQL = String.Empty
                End With

#End Region

#Region "[Insere Serviços]"

                With Rst_Ordem_Servico
                    If .RecordCount > 0 Then
                        Qt_Itens = 1

                        .MoveFirst()

                        ' Codigo_CME_DUF holds either the in-state or the out-of-state CME,
                        ' depending on the UF check. VL_ISS stays empty and is written into DS_CME
                        ' as ''.
                        Dim Codigo_CME_DUF, VL_ISS As String

                        Codigo_CME_DUF = ""
                        VL_ISS = ""

                        Dim UF_Cliente As String = ""
                        Dim UF_Filial As String = ""

                        ' The UFs are looked up through the new invoice code. Equal UFs select the
                        ' CD_CME_DUF columns, and different UFs select the CD_CME_FUF columns.
                        UF_Cliente = Busca_UF_Cliente(Codigo_Lancamento)
                        UF_Filial = Busca_UF_Filial(Codigo_Lancamento)

                        ' Placa_Gravada makes sure the plate/km text is appended to the notes at
                        ' most once per invoice.
                        Dim Placa_Gravada As Boolean = False

                        Do While Not .EOF
                            If Rst_Ordem_Servico.Fields("X_SERVICO").Value = True Then
                                With Rst_Material
                                    If .State = ObjectStateEnum.adStateOpen Then .Close()

                                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rst_Ordem_Servico.Fields("CD_MATERIAL").Value & ")"

                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Material, SQL)

                                    SQL = String.Empty
                                End With

                                ' Fallback chain for the in-state CME: company-specific row in
                                ' TBL_MATERIAIS_CME_EMPRESA, then the material's own column, then
                                ' its subgroup, then the branch. retornarValorConsulta returns 0
                                ' when a level has no value. For example, with no company row, a
                                ' NULL material column and a subgroup value of 17, the result is
                                ' 17 and the branch is never queried.
                                If UF_Cliente = UF_Filial Then
                                    Codigo_CME_DUF = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {Rst_Ordem_Servico.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)

                                    If Codigo_CME_DUF = 0 Then
                                        If Not CBool(IsDBNull(Rst_Material.Fields("CD_CME_DUF").Value)) Then
                                            Codigo_CME_DUF = Rst_Material.Fields("CD_CME_DUF").Value
                                        Else
                                            Codigo_CME_DUF = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {Rst_Material.Fields("CD_SUBGRUPO").Value}", 0, False)

                                            If Codigo_CME_DUF = 0 Then
                                                Codigo_CME_DUF = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                                            End If
                                        End If
                                    End If
                                Else
                                    ' The same four-level chain is used with the out-of-state
                                    ' columns. The result is stored in the same variable.
                                    Codigo_CME_DUF = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {Rst_Ordem_Servico.Fields("CD_MATERIAL").Value} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)

                                    If Codigo_CME_DUF = 0 Then
                                        If Not CBool(IsDBNull(Rst_Material.Fields("CD_CME_FUF").Value)) Then
                                            Codigo_CME_DUF = Rst_Material.Fields("CD_CME_FUF").Value
                                        Else
                                            Codigo_CME_DUF = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {Rst_Material.Fields("CD_SUBGRUPO").Value}", 0, False)

                                            If Codigo_CME_DUF = 0 Then
                                                Codigo_CME_DUF = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", 0, False)
                                            End If
                                        End If
                                    End If
                                End If

                                ' Closing here lets the next service row reopen Rst_Material with
                                ' its own query.
                                Rst_Material.Close()

                                ' Zero means every level of the chain lacked a CME. The method
                                ' then closes the staging recordset and returns False before
                                ' inserting this line.
                                If Not IsNumeric(Codigo_CME_DUF) OrElse CDbl(Codigo_CME_DUF) = 0 Then
                                    MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine &
                                           "Favor Verificar Configurações.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                    Rst_Ordem_Servico.Close()
                                    Rst_Ordem_Servico = Nothing

                                    Return False
                                End If
                            End If

                            ' The three rates are reset to "0,00" on every row, so values from the
                            ' previous service never carry into the next one before
                            ' Get_Aliquota_Impostos runs.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Ordem_Servico.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            Else
                                Aliquota_INSS = "0,00"
                                Aliquota_IRRF = "0,00"
                                Aliquota_CSLL = "0,00"
                            End If

                            If Rst_Ordem_Servico.Fields("X_SERVICO").Value = True Then
                                ' The Aliquota_* values left after this call are the ones written
                                ' into the line insert below.
                                Get_Aliquota_Impostos(Codigo_CME_DUF, Rst_Ordem_Servico.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                Application.DoEvents()

                                ' INSERT…SELECT copies the staged row whose CD_ITEM matches, and
                                ' VL_TOTAL is also used as the ISS base. The rates pass through
                                ' CDbl and have their comma replaced by a point. Under a
                                ' comma-decimal culture, "1,50" becomes 1.5, then "1,5", then
                                ' "1.5" for SQL.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO,          CD_ITEM,             CD_VENDEDOR, CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, PR_COMISSAO, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA)" &
                                       "SELECT                                      " & Codigo_Lancamento & ", " & Qt_Itens & ", CD_VENDEDOR, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_CME_DUF & ", '" & VL_ISS & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CDbl(Aliquota_IRRF), ",", ".") & ", " & Replace(CDbl(Aliquota_INSS), ",", ".") & ", " & Replace(CDbl(Aliquota_CSLL), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, PR_COMISSAO, PR_DESCONTO,      VL_DESCONTO,      DS_OBS,                GETDATE()     , VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Ordem_Servico.Fields("CD_ITEM").Value & "")

                                ' Lei_Transparencia_Servicos receives the line number that was
                                ' just inserted, before the counter moves on.
                                Lei_Transparencia_Servicos(Me, "", Codigo_Lancamento, Qt_Itens)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                Application.DoEvents()

                                ' The tax procedure receives the number of the line just
                                ' inserted; the counter advances after it.
                                CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Codigo_Lancamento & ", " & Qt_Itens & ", " & Codigo_CME_DUF & ", " & Rst_Ordem_Servico.Fields("CD_MATERIAL").Value)

                                Qt_Itens += 1

                                ' When X_Reprocessar_IRRF_NF is set, retained IRRF is reprocessed
                                ' for the whole invoice after each service line.
                                If X_Reprocessar_IRRF_NF Then
                                    Reprocessar_IRRF_Retido(Codigo_Lancamento)
                                End If
                            End If

                            ' This block runs for every staged row, not only for services, so the
                            ' first row of any kind triggers the plate text.
                            Dim DS_Placa As String
                            DS_Placa = ""

                            ' The plate/km text is appended to DS_OBS only on the first
                            ' pass.
                            If utilizaPlacaKmObsOS AndAlso Not Placa_Gravada Then
                                ' The flag is set before the lookup, so later rows skip this
                                ' block.
                                Placa_Gravada = True
                                DS_Placa = BuscarPlacaKmOrdemServico(CInt(lbl_Cod.Text))

                                ' Removes ' Ordem de Serviço Nr' from the existing notes, then
                                ' appends a line break and the plate/km text with accents removed
                                ' and quotes doubled.
                                CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET DS_OBS = REPLACE(DS_OBS, ' Ordem de Serviço Nr', '') + CHAR(13)+CHAR(10) +'{Replace(RemoverAcentos(DS_Placa, Nothing), "'", "''")}' WHERE CD_LANCAMENTO = {Codigo_Lancamento}")
                            End If

                            ' The status update fires once for each distinct CD_IMPORTACAO in a
                            ' run of rows. For rows 10, 10, 12, orders 10 and 12 are each set to
                            ' status 2 once.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                If Ordem_Servico_Anterior <> .Fields("CD_IMPORTACAO").Value.ToString Then
                                    Ordem_Servico_Anterior = .Fields("CD_IMPORTACAO").Value

                                    frm_Principal.st_Status.Text = "Atualizando Status da Ordem de Serviço."
                                    Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & Ordem_Servico_Anterior)
                                    GravarMD5($"CD_ORDEM = {Ordem_Servico_Anterior}", "TBL_ORDEM_SERVICO", "")

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()

                                    Dim SQLi As String = ""
                                    ' In plate mode this note is skipped, because the notes
                                    ' already carry the plate/km text instead of the order
                                    ' reference.
                                    If Not utilizaPlacaKmObsOS Then
                                        SQLi = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' importado ordem de servico {Ordem_Servico_Anterior}' WHERE CD_LANCAMENTO = {Codigo_Lancamento}"

                                        CnBanco.Execute(SQLi)
                                    End If
                                End If
                            End If

                            ' Lets the form process messages once per staged row during long
                            ' imports.
                            Application.DoEvents()

                            .MoveNext()
                        Loop
                    End If

                    ' The With block keeps its own reference, so .Close still applies to the
                    ' recordset even though the variable is set to Nothing right after.
                    .Close()
                    Rst_Ordem_Servico = Nothing
                    Rst_Material = Nothing

                    ' The second MD5 covers the header after the notes and tax procedures have
                    ' changed it.
                    GravarMD5($"CD_LANCAMENTO = {Codigo_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")
                End With

#End Region

#Region "[Encerra Orçamento Vinculado]"
                ' Linked budgets are found in two ways: budgets whose CD_ORDEM_SERVICO points to
                ' this order, and the budget that the order's own CD_ORCAMENTO points to. The same
                ' budget may receive status 2 twice.
                Dim Rst_Orcamento As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                Application.DoEvents()

                With Rst_Orcamento
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_ORDEM_SERVICO, CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE (CD_ORDEM_SERVICO = " & lbl_Cod.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Orcamento, SQL)

                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        ' Every budget tied to this order is set to status 2, and its MD5 is
                        ' recorded.
                        Do While Not .EOF
                            If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)
                                GravarMD5($"CD_ORCAMENTO = {.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS", "")
                            End If

                            .MoveNext()
                        Loop
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Orçamento Vinculado."
                    Application.DoEvents()

                    ' The same recordset is reused for the second query, so it has to be closed
                    ' first.
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    SQL = "SELECT CD_ORDEM, CD_ORCAMENTO FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = " & lbl_Cod.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Orcamento, SQL)

                    SQL = String.Empty

                    ' The order has at most one CD_ORCAMENTO, so only the first row is checked.
                    If .RecordCount > 0 Then
                        If IsNumeric(.Fields("CD_ORCAMENTO").Value) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento [" & .Fields("CD_ORCAMENTO").Value & "] Vinculado."
                            Application.DoEvents()

                            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value)
                            GravarMD5($"CD_ORCAMENTO = {.Fields("CD_ORCAMENTO").Value}", "TBL_ORCAMENTOS", "")
                        End If
                    End If

                    .Close()
                    Rst_Orcamento = Nothing
                End With
#End Region

            End If

            ' If the identity was not numeric, CLng throws here, so the method goes through the
            ' Catch block and yields False.
            Codigo_Pesquisado = CLng(Codigo_Lancamento)

            Return True
        Catch ex As Exception
            ' The stack trace built from the exception replaces the first one. Frame 0 is where
            ' the exception was thrown, and its line number is 0 when no debug symbols are
            ' available.
            Dim myStackTrace As StackTrace = New StackTrace(True)
            myStackTrace = New StackTrace(ex, True)

            Dim Erro As String = ex.Message & vbNewLine &
                                 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name &
                                 vbNewLine &
                                 "Linha: " & myStackTrace.GetFrame(0).GetFileLineNumber.ToString

            ' Trata_Erros reports the message, method name and line. The function then ends and
            ' returns False by default.
            Trata_Erros(Erro, Me.GetType.Name, Nothing)
        End Try
    End Function

#End Region

End Class
