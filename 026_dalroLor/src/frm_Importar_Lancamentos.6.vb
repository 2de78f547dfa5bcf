' Procedures for the partial frm_Importar_Lancamentos form that load the current user's rows from
' the import temp table into dgv_Detalhamento, align its headers and read the company's
' stock-nature setting. They also compute ICMS and service-tax rates, check temp-table launches
' for pending OPs and write a purchase solicitation for remaining quantities. The rate procedures
' return nothing and instead write shared form fields (Aliquota_ICMS, Aliquota_ISS, Aliquota_INSS,
' Aliquota_IRRF, Aliquota_CSLL), so callers read those fields after each call. Get_Aliquota_ICMS
' depends on frm_Importar, cmb_Tipo, txt_Cliente, Ds_UF_Entidade and Ds_UF_Filial being set first.
' All database work goes through the shared CnBanco connection, and errors are routed to
' Trata_Erros with the method name.
#Region "Imports"

Imports System.Math
Imports System.Data.OleDb
Imports ADODB
Imports System.Text

#End Region

Partial Public Class frm_Importar_Lancamentos
    Inherits Form


#Region "Procedimentos"

    ''' <summary>
    ''' Sets header alignment for columns that must already exist in the grid: codes and the
    ''' generate flag are centred, quantities and money values are right-aligned. A missing column
    ''' name throws, and the catch then skips every later line, including turning off
    ''' AutoGenerateColumns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_FATURADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_ESTOQUE_ATUAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With AutoGenerateColumns off, binding in Carrega_Grid fills only the columns defined
            ' on the grid and adds none for the other selected fields.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the grid from the temp table, showing only rows whose CD_USUARIO matches the
    ''' logged-in user, ordered by item. It can therefore run again after the temp table changes to
    ''' refresh the view.
    ''' </summary>
    Sub Carrega_Grid()

        Dim SQL As New System.Text.StringBuilder

        Try

            SQL.AppendLine("SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, NR_QUANTIDADE_FATURADA, NR_QUANTIDADE_SALDO, NR_QUANTIDADE_FATURAR, NR_ESTOQUE_ATUAL, VL_UNITARIO")
            SQL.AppendLine(", VL_TOTAL, VL_DESCONTO, VL_TOTAL_LIQUIDO, X_SERVICO, CD_ID, DT_ENTREGA, CD_LANCAMENTO")
            SQL.AppendLine("FROM DBO.SRE_TMP_IMPORTAR_LANCAMENTOS")
            ' Codigo_Usuario is inserted directly as a number, so the filter only works while it
            ' holds a numeric code.
            SQL.AppendLine(String.Format("WHERE (CD_USUARIO = {0}) ORDER BY CD_ITEM", Codigo_Usuario))

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            ' The DataSet is cleared first so a reload replaces the previous rows instead of
            ' adding to them.
            Ds_Pesquisa.Clear()
            Set_Data_Pesquisa(SQL.ToString, Ds_Pesquisa, "TMP_IMPORTAR_LANCAMENTOS", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            ' The binding source points at the table name Set_Data_Pesquisa was asked to fill, and
            ' the grid binds through that source rather than to the DataSet directly.
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_IMPORTAR_LANCAMENTOS").TableName
            dgv_Detalhamento.DataSource = Bs_Pesquisa

            ' Unit price stays editable only when X_Altera_Valor_Faturamento is set. This code
            ' only ever sets ReadOnly to True, never back to False.
            If Not X_Altera_Valor_Faturamento Then
                VL_UNITARIO.ReadOnly = True
            End If

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns the company's X_NATUREZA_ESTOQUE_USUARIO column into a 1/0 value in
    ''' Usa_Controle_Natureza_Estoque, using a client-side cursor on the shared connection.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Dim rsTemp As New ADODB.Recordset

        Try

            rsTemp.ActiveConnection = CnBanco
            rsTemp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim SQL As String = String.Format("SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa)

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsTemp, SQL)

            ' The field value is used directly as the condition. If no company row matches,
            ' reading the field raises, the catch reports it and the flag keeps its previous
            ' value.
            If rsTemp.Fields("X_NATUREZA_ESTOQUE_USUARIO").Value Then
                Usa_Controle_Natureza_Estoque = 1
            Else
                Usa_Controle_Natureza_Estoque = 0
            End If

            rsTemp.Close()
            rsTemp = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Works out the ICMS rate for one product and launch and leaves it in Aliquota_ICMS as a
    ''' string. The lookup path depends on which form started the import (frm_Importar) and on the
    ''' selected cmb_Tipo index. Any case that assigns nothing leaves the "0" set at the start.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_Produto As String, ByVal Cod_Lancamento As String, ByVal Cod_CME As String, ByVal X_OutrasNF As Boolean)

        Try

            Aliquota_ICMS = "0"

            ' For the sales, NFS-e, other-notes and pending-budget forms, index 0 reads the rate
            ' from the budget item, while indexes 1, 2, 3 and 5 derive it from entity, CME and
            ' state data. Index 4 and any other index keep "0".
            Select Case frm_Importar
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe", "frm_Outras_Notas", "frm_Busca_Orcamentos_Pendentes"
                    Select Case cmb_Tipo.SelectedIndex
                        Case 0
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & Cod_Lancamento & " AND CD_MATERIAL = " & Cod_Produto, "", "")

                            ' An empty or non-numeric value read from the budget item becomes "0",
                            ' so later numeric use of the rate always gets a number.
                            If Not IsNumeric(Aliquota_ICMS) Then
                                Aliquota_ICMS = "0"
                            End If
                        Case 1, 2, 3, 5
                            Dim Cod_Entidade As Long = 0

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
                            Application.DoEvents()

                            ' The client code is parsed with the invariant culture, so text that
                            ' is not a plain integer throws. The catch then reports the error and
                            ' the status bar is not reset to "Pronto.".
                            Dim Cod_Cliente As Long = Long.Parse(txt_Cliente.Text.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)

                            ' An entity whose state registration reads exactly "ISENTO" is treated
                            ' as a non-contributor (0). Any other value, including an empty one,
                            ' is treated as a contributor (1).
                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Cliente.ToString(Globalization.CultureInfo.InvariantCulture), "", "") = "ISENTO" Then
                                Cod_Entidade = 0
                            Else
                                Cod_Entidade = 1
                            End If

                            Dim X_ICMS As Boolean = False

                            ' The CME decides, separately for contributors and non-contributors,
                            ' whether ICMS applies at all. When its flag is False the rate is
                            ' forced to "0" and no state lookup happens.
                            If Cod_Entidade = 1 Then
                                X_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                            Else
                                X_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                            End If

                            If Not X_ICMS Then
                                Aliquota_ICMS = "0"
                            Else

                                ' Same state for entity and branch means an intrastate sale. For
                                ' example, with both UFs equal, the material's AL_ICMS_DENTRO_UF
                                ' is used when it is above zero, and the branch's AL_ICMS_DENTRO
                                ' is used otherwise.
                                If Ds_UF_Entidade = Ds_UF_Filial Then

                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                                    Application.DoEvents()

                                    Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")

                                    ' The branch-level rate is used only when the material has no
                                    ' positive intrastate rate of its own.
                                    If Aliquota_ICMS <= 0 Then

                                        ' Inside this branch the UFs are already known to be
                                        ' equal, so only the "Dentro" lookups below can run here.
                                        If Ds_UF_Entidade = Ds_UF_Filial Then

                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                                            Application.DoEvents()

                                            ' X_OutrasNF picks the source view: billing-note views
                                            ' keyed by CD_LANCAMENTO, or issued-note views keyed
                                            ' by CD_NOTA. Exactly one of the two assignments runs.
                                            If Not X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")
                                            End If

                                            If X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_EMITIDA", "CD_NOTA = " & Cod_Lancamento, "", "")
                                            End If

                                        Else

                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                                            Application.DoEvents()

                                            If Not X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")
                                            End If

                                            If X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA", "CD_NOTA = " & Cod_Lancamento, "", "")
                                            End If

                                        End If

                                    End If

                                Else

                                    ' In the interstate branch nothing has been read yet, so
                                    ' Aliquota_ICMS still holds "0" and this test passes.
                                    If Aliquota_ICMS <= 0 Then

                                        ' The UFs differ in this branch, so execution goes to the
                                        ' "Fora" lookups. For example, with X_OutrasNF False the
                                        ' rate comes from SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO
                                        ' for the given CD_LANCAMENTO.
                                        If Ds_UF_Entidade = Ds_UF_Filial Then

                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                                            Application.DoEvents()

                                            If Not X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")
                                            End If

                                            If X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_EMITIDA", "CD_NOTA = " & Cod_Lancamento, "", "")
                                            End If

                                        Else

                                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                                            Application.DoEvents()

                                            If Not X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")
                                            End If


                                            If X_OutrasNF Then
                                                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_ENTIDADE_NOTA_EMITIDA", "CD_NOTA = " & Cod_Lancamento, "", "")
                                            End If

                                        End If

                                    End If

                                End If

                            End If

                    End Select
                Case "frm_NotaFiscal_Entrada"

                    '------------------------------------------------------------------------------------------------------------
                    ' Implementação da Aliquota do Lançamento
                    '------------------------------------------------------------------------------------------------------------
                    Select Case cmb_Tipo.SelectedIndex
                        Case 0
                            ' For a purchase-order import, the rate is read from the order items
                            ' filtered by order only, not by material, so whichever row
                            ' Busca_Campo_Tabela returns for that order supplies the rate.
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS", "TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA = " & Cod_Lancamento, "", "")
                        Case 1
                    End Select
                    '------------------------------------------------------------------------------------------------------------
            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For cmb_Tipo indexes 2 and 3 only, loads the material's ISS rate and sets INSS, IRRF and
    ''' CSLL from the company's service percentages wherever the CME marks that tax as withheld. For
    ''' other indexes the shared rate fields are left as they were.
    ''' </summary>
    Private Sub Get_Impostos_Servicos(ByVal Cod_Produto As String, ByVal Cod_Lancamento As String, ByVal Cod_CME As String)

        Try

            Dim X_IRRF As Boolean = False
            Dim X_CSLL As Boolean = False
            Dim X_INSS As Boolean = False

            Select Case cmb_Tipo.SelectedIndex
                Case 2, 3
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ISS."
                    Application.DoEvents()

                    Aliquota_ISS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ISS", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")
                    Dim rs As New ADODB.Recordset
                    Dim SQL As String

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Impostos dos Serviços."
                    Application.DoEvents()

                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The three CME flags default to False. If no CME row is found, every
                        ' withholding rate below becomes "0,00" even when company percentages
                        ' exist.
                        SQL = "SELECT X_IRRF, X_CSLL, X_INSS FROM DBO.TBL_CME WHERE (CD_CME = " & Cod_CME & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rs, SQL)

                        SQL = String.Empty

                        If .RecordCount > 0 Then
                            X_IRRF = rs.Fields("X_IRRF").Value
                            X_CSLL = rs.Fields("X_CSLL").Value
                            X_INSS = rs.Fields("X_INSS").Value
                        End If

                        ' State 1 means the recordset is open. Closing it lets the same Recordset
                        ' object be reopened for the next query.
                        If .State = 1 Then
                            .Close()
                        End If

                        SQL = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rs, SQL)

                        SQL = String.Empty

                        ' Each percentage is copied only when its CME flag is set, otherwise it
                        ' becomes "0,00". For example, with X_INSS True and the other two False,
                        ' only Aliquota_INSS takes PR_INSS_SERVICO.
                        If .RecordCount > 0 Then

                            If X_INSS Then
                                Aliquota_INSS = .Fields("PR_INSS_SERVICO").Value
                            Else
                                Aliquota_INSS = "0,00"
                            End If

                            If X_IRRF Then
                                Aliquota_IRRF = .Fields("PR_IRRF_SERVICO").Value
                            Else
                                Aliquota_IRRF = "0,00"
                            End If

                            If X_CSLL Then
                                Aliquota_CSLL = .Fields("PR_CSSL_SERVICO").Value
                            Else
                                Aliquota_CSLL = "0,00"
                            End If
                        Else
                            Aliquota_INSS = "0,00"
                            Aliquota_IRRF = "0,00"
                            Aliquota_CSLL = "0,00"
                        End If

                        If .State = 1 Then
                            .Close()
                        End If

                    End With

            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only shows a warning naming the product and both quantities. It returns nothing and blocks
    ''' nothing, so any stop after an excess quantity has to happen in the caller.
    ''' </summary>
    Sub Valida_Saldo(ByVal CD_MATERIAL As String, ByVal DS_MATERIAL As String, ByVal NR_QUANTIDADE_FATURAR As Double, ByVal NR_QUANTIDADE_SALDO As Double)

        MsgBox("Existem Produtos Com Quantidades a Importar Superior ao Saldo!" &
                  vbNewLine & "Produto: " & CD_MATERIAL & " - " & DS_MATERIAL &
                  vbNewLine & "Quantidade Importar: " & NR_QUANTIDADE_FATURAR &
                  vbNewLine & "Quantidade Saldo: " & NR_QUANTIDADE_SALDO, MsgBoxStyle.Exclamation, My.Application.Info.Title)

    End Sub

    ''' <summary>
    ''' Returns True as soon as any temp-table launch for the current user has a pending OP,
    ''' according to Verifica_OP_Pendente_Pedidos. When the loop ends without a match, or when an
    ''' exception is caught, the function ends without a Return and yields False.
    ''' </summary>
    Private Function Verifica_OP_Pendente_Pedidos_TMP() As Boolean

        Try
            Dim rsTemp As New ADODB.Recordset
            With rsTemp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT CD_LANCAMENTO FROM dbo.TMP_IMPORTAR_LANCAMENTOS " &
                       "WHERE CD_USUARIO = " & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsTemp, SQL)

                If .RecordCount > 0 Then
                    ' Only the first row's CD_LANCAMENTO is checked for DBNull before the loop.
                    ' Later rows are passed to the check as they are.
                    If Not IsDBNull(.Fields("CD_LANCAMENTO").Value) Then
                        Do While Not .EOF
                            If Verifica_OP_Pendente_Pedidos(Me, .Fields("CD_LANCAMENTO").Value) Then
                                ' The recordset is closed before the early return because the
                                ' normal close below is skipped on that path.
                                .Close()
                                Return True
                            End If
                            .MoveNext()
                        Loop
                    End If
                End If

                .Close()
                rsTemp = Nothing

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' True only when both combos are at index 1, meaning partial import and generating a
    ''' solicitation for the remaining quantity are both selected. And evaluates both sides, but
    ''' neither side has side effects.
    ''' </summary>
    Private Function getStatusCombo() As Boolean
        If cmb_Importar_Parcial.SelectedIndex = 1 And cmb_Solicitacao_Compra_Qtd_Remanecente.SelectedIndex = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes one purchase solicitation header and one item per entry marked SOLICITAR, all inside
    ''' a single transaction on CnBanco. On any error the whole solicitation is rolled back.
    ''' Cd_Solicitacao and Cd_Item_Solicitacao are shared fields that this procedure overwrites.
    ''' </summary>
    Private Sub Gera_Solicitacao_Compra_Remanecente(lista As List(Of Solicitacao_Compra))

        Dim gerado As Boolean = False
        Dim transacao As Boolean = False

        Try

            ' Without a numeric launch code on screen the procedure returns silently, before any
            ' validation or transaction.
            If Not IsNumeric(lbl_Codigo.Text) Then Exit Sub

            If Not IsNumeric(txt_Carteira.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Carteira and payment-form errors are only flagged on the ErrorProvider. This check
            ' is what actually stops the procedure and moves the focus to the first field with an
            ' error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Confirmation is asked only when both combos select remaining-quantity generation, so
            ' other combo settings proceed without a prompt.
            If getStatusCombo() Then
                If MsgBox("Confirma Geração da Ordem de Compra dos Produtos Remanecentes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Gerando Dados Ordem de Compra."
            Application.DoEvents()

            CnBanco.BeginTrans()
            ' The flag marks that BeginTrans has run, so the catch rolls back only an open
            ' transaction and not a failure from the validation steps.
            transacao = True

            For Each Solicitacao_Compra As Solicitacao_Compra In lista

                ' The header is inserted once, on the first entry, using that entry's status,
                ' name, note, origin and launch. The values on later entries are ignored for the
                ' header.
                If gerado = False Then
                    ' Apostrophes in text values are doubled so the text stays inside the SQL
                    ' string literal. Numeric fields are concatenated as they are.
                    CnBanco.Execute("INSERT INTO TBL_COMPRAS_SOLICITACAO (" &
                   "CD_FILIAL ,  " &
                   "CD_EMPRESA ,  " &
                   "CD_STATUS , " &
                   "CD_USUARIO , " &
                   "CD_USUARIOAT ,  " &
                   "DS_SOLICITANTE ,  " &
                   "DT_CADASTRO ,  " &
                   "DT_ATUALIZACAO , " &
                   "DS_OBS,  " &
                   "CD_ORIGEM_DADOS,  " &
                   "CD_LANCAMENTO_ORIGEM" &
                   ") VALUES (" &
                   Codigo_Filial & ",  " &
                   Codigo_Empresa & ",  " &
                   Solicitacao_Compra.CD_STATUS & ",  " &
                   Codigo_Usuario & ",  " &
                   Codigo_Usuario & ",  " &
                   "'" & Replace(Solicitacao_Compra.DS_NOME, "'", "''") & "'" & ",  " &
                   "GETDATE()" & ",  " &
                   "GETDATE()" & ",  " &
                   "'" & Replace(Solicitacao_Compra.DS_OBS, "'", "''") & "'" & ",  " &
                   Solicitacao_Compra.CD_ORIGEM_DADOS & ", " &
                   Solicitacao_Compra.CD_LANCAMENTO &
                   ")")
                    gerado = True
                    ' The new header's identity is read right after its insert, inside the same
                    ' transaction, and every item below links to it.
                    Cd_Solicitacao = Busca_Identity("TBL_COMPRAS_SOLICITACAO")
                End If

                ' The item number is fetched on every pass, including entries not being requested,
                ' from the items already stored for this solicitation.
                Cd_Item_Solicitacao = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO = " & Cd_Solicitacao)

                ' Only entries flagged SOLICITAR produce an item, and the item quantity is the
                ' remaining quantity NR_REMANESCENTE rather than the original one. An empty list
                ' inserts neither a header nor items.
                If Solicitacao_Compra.SOLICITAR Then
                    CnBanco.Execute("INSERT INTO TBL_COMPRAS_SOLICITACAO_ITENS (" &
                        "CD_ITEM, " &
                        "CD_SOLICITACAO, " &
                        "CD_USUARIO, " &
                        "CD_USUARIOAT, " &
                        "CD_MATERIAL, " &
                        "DS_MATERIAL, " &
                        "DS_UNIDADE, " &
                        "NR_QUANTIDADE, " &
                        "DT_CADASTRO, " &
                        "DT_ATUALIZACAO, " &
                        "DS_OBS" &
                        ") VALUES (" &
                        Cd_Item_Solicitacao & ", " &
                        Cd_Solicitacao & ", " &
                        Solicitacao_Compra.CD_USUARIO & ", " &
                        Solicitacao_Compra.CD_USUARIO & ", " &
                        Solicitacao_Compra.CD_MATERIAL & ", " &
                        "'" & Replace(Solicitacao_Compra.DS_MATERIAL, "'", "''") & "', " &
                        "'" & Replace(Solicitacao_Compra.DS_UNIDADE, "'", "''") & "', " &
                        Solicitacao_Compra.NR_REMANESCENTE & ", " &
                        "GETDATE(), " &
                        "GETDATE(), " &
                        "'" & Replace(Solicitacao_Compra.DS_OBS, "'", "''") & "'" &
                        ")")
                End If

            Next

            ' The header and items become visible together only here, and clearing the flag stops
            ' a later error in the success message from attempting a rollback.
            CnBanco.CommitTrans()
            transacao = False

            MsgBox("SOLICITAÇÃO DE COMPRA NR.: " & Cd_Solicitacao & " GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Rolling back discards the header and any items already inserted, so no partial
            ' solicitation is left behind.
            If transacao Then
                CnBanco.RollbackTrans()
            End If
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region

End Class
