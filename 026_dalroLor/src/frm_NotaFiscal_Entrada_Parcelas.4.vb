' Shows and maintains the installments of one incoming invoice and turns them into financial
' records. Carrega_Dados_Cabecalho copies the header from frm_NotaFiscal_Entrada into this form.
' Carrega_Totais_Parcelas sums the installments through the shared TbNFEntrada_Total recordset,
' then reloads the grid and formats the value fields. Atualiza_Numero_Parcelas renumbers the
' stored installments, while Gera_Contas_APagar and Gera_Caixa insert payable titles or a cash
' entry, each returning early when rows for the entry already exist. Every database step filters
' on the entry code in ed_Entrada, so the header must be loaded before any of them runs.
Imports System.Data.SqlClient
Imports System.Linq
Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads straight from the controls of the frm_NotaFiscal_Entrada default instance, so that
    ''' form must already hold the invoice being edited. ed_Entrada receives the entry code that
    ''' every query in this form filters on, and ed_VlLancamento receives the invoice total, not the
    ''' installment sum.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            ' DoEvents lets the status text repaint before the work continues; the same pattern is
            ' used after each status change below.
            Application.DoEvents()

            ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            lab_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text
            ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text
            ed_Carteira.Text = frm_NotaFiscal_Entrada.txt_Carteira.Text
            lab_Carteira.Text = frm_NotaFiscal_Entrada.lbl_Carteira.Text
            ed_FrPagto.Text = frm_NotaFiscal_Entrada.txt_FrPagto.Text
            lab_FrPagto.Text = frm_NotaFiscal_Entrada.lbl_FrPagto.Text
            ed_VlLancamento.Text = frm_NotaFiscal_Entrada.ed_VlTotalNF.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Every method here reports failures the same way: the exception message plus the
            ' current method's name goes to Trata_Erros, and the method ends without finishing its
            ' remaining steps.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Computes the installment total for the entry, then refreshes the grid and the formatted
    ''' fields in that order, so the formatting sees the new total.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()

        Dim SQL As String

        Try

            st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            ' The query is built only while the recordset has no Source. Later calls go straight
            ' to Requery, which reruns the same SQL, so the entry code fixed in the WHERE clause
            ' on the first call stays in use for this recordset.
            If TbNFEntrada_Total.Source = "" Then

                With TbNFEntrada_Total

                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    ' ISNULL(SUM(...),0) returns 0 instead of NULL when the entry has no
                    ' installments yet. CLng(Val(...)) reads the leading digits of the text:
                    ' "123abc" gives 123, and empty or non-numeric text gives 0, which matches no
                    ' entry.
                    SQL = "SELECT ISNULL(SUM(VL_PARCELA),0) AS VL_TOTAL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " & _
                          "WHERE (CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)) & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbNFEntrada_Total, SQL)

                    SQL = String.Empty

                End With

            End If

            With TbNFEntrada_Total

                .Requery()

                ' The raw number shown here is formatted afterwards by Formata_Campos through the
                ' calls below.
                ed_VlTotal.Text = .Fields("VL_TOTAL").Value

            End With

            Call Carrega_Grid_Parcelas()

            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the installments into a new DataSet on each call and binds them through one
    ''' BindingSource to both the navigator and the grid, so both move together. It then restores
    ''' the earlier selection from Linha_Atual and the scroll position from iTopRow.
    ''' </summary>
    Private Sub Carrega_Grid_Parcelas()

        Dim dsDetalhamento As New DataSet
        Dim bsDetalhamento As New BindingSource
        Dim SQLDetalhamento As String
        Dim MSG As String

        Try

            SQLDetalhamento = "SELECT CD_ENTRADA, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, DT_ACEITE_BOLETO, " &
                              "DT_CADASTRO, DT_ATUALIZACAO, DS_LOGIN, DS_LOGINAT, DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL " &
                              "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                              "WHERE (CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)) & ") " &
                              "ORDER BY NR_PARCELA"

            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(SQLDetalhamento, dsDetalhamento, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", 0)

            bsDetalhamento.DataSource = dsDetalhamento
            ' The table name must match the one passed to Set_Data_Pesquisa. Otherwise Tables(...)
            ' returns Nothing, reading TableName throws, and the handler below takes over.
            bsDetalhamento.DataMember = dsDetalhamento.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS").TableName

            Nav_Bar.BindingSource = bsDetalhamento
            dgv_Detalhamento.DataSource = bsDetalhamento

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            ElseIf dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                ' Linha_Atual must be below the new row count. A negative value leaves the grid
                ' with no selected row after ClearSelection.
                If Linha_Atual >= 0 Then

                    dgv_Detalhamento.Rows(0).Selected = False

                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

                    ' Scrolling back to iTopRow keeps the same block of rows visible after the
                    ' reload.
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow

                End If

                dgv_Detalhamento.Focus()

            End If

            ' Pairs with Loading_Inicia above; an exception in between skips this call.
            Call Loading_Fim(False)

            MSG = String.Empty

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Any non-numeric text is replaced with 0 first, so Format always receives a number.
    ''' "Standard" then shows two decimals with the thousands separator of the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            If Not IsNumeric(txt_VlParcela.Text) Then txt_VlParcela.Text = 0
            If Not IsNumeric(txt_VlParcela_Moeda.Text) Then txt_VlParcela_Moeda.Text = 0

            txt_VlParcela.Text = Format(txt_VlParcela.Text, "Standard")
            txt_VlParcela_Moeda.Text = Format(txt_VlParcela_Moeda.Text, "Standard")

            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Assumes the grid already has at least four columns, indexes 0 to 3; the fourth, the value
    ''' column, is right-aligned. With AutoGenerateColumns off, binding a new data source does not
    ''' add columns, so only the designed columns appear.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the stored installment numbers as 1, 2, 3… in their current order to close gaps,
    ''' for example after a deletion.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()

        Dim TbTemp As New ADODB.Recordset
        Dim SQL As String
        Dim NrParcela As Integer = 0

        Try

            With TbTemp

                .ActiveConnection = CnBanco
                ' A client-side cursor gives an accurate RecordCount and keeps the old numbers in
                ' memory while the UPDATEs change the table.
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                      "WHERE (CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)) & ") " &
                      "ORDER BY NR_PARCELA"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTemp, SQL)

                SQL = String.Empty

                ' Worked case: stored numbers 1, 3, 4 become 1, 2, 3. Rows are processed in
                ' ascending order, so each new number is at most the old one and never matches a
                ' row still waiting. Rows that share a number are all set by the same UPDATE.
                If .RecordCount > 0 Then

                    NrParcela = 1

                    .MoveFirst()

                    While Not .EOF

                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                                        "SET NR_PARCELA = " & NrParcela & " " &
                                        "WHERE (CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)) & ") AND (NR_PARCELA = " & .Fields("NR_PARCELA").Value & ")")

                        NrParcela += 1

                        .MoveNext()

                    End While

                End If

                .Close()
                TbTemp = Nothing

            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Works in three phases: insert a payable title header built from
    ''' SEL_GERA_TITULOS_APAGAR_NOTAS_ENTRADA, read back its CD_LANCAMENTO, then copy each invoice
    ''' installment under that code. Installments are copied only during the call that creates the
    ''' header.
    ''' </summary>
    Private Sub Gera_Contas_APagar()

        Dim CodLancamento As Long
        Dim TbTemp As ADODB.Recordset
        Dim SQL As String

        Try

            TbTemp = New ADODB.Recordset

            With TbTemp

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                      "WHERE CD_NOTA_ENTRADA  = " & CLng(Val(ed_Entrada.Text))

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTemp, SQL)

                SQL = String.Empty

                ' If a title already exists for this entry the method returns at once, so a second
                ' call neither duplicates the header nor copies installments again. The final
                ' "Pronto." status is also skipped.
                If .RecordCount > 0 Then .Close() : Exit Sub

                If .RecordCount = 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
                    Application.DoEvents()

                    ' CD_ENTRADA is stored as CD_NOTA_ENTRADA, the link used by the checks in this
                    ' method. DT_EMISSAO fills both emission and posting dates, and the species is
                    ' fixed as 'NF'. If the view has no row for the entry, nothing is inserted.
                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR" &
                                    "(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_NOTA_ENTRADA,    " &
                                    "CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO,   " &
                                    "DS_ESPECIE) " &
                                    "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "           " &
                                    "CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA,         " &
                                    "CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO,    " &
                                    "NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL,   " &
                                    "'NF' " &
                                    "       " &
                                    "FROM DBO.SEL_GERA_TITULOS_APAGAR_NOTAS_ENTRADA " &
                                    "WHERE CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)))

                End If

                .Close()
                TbTemp = Nothing

            End With

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            TbTemp = New ADODB.Recordset

            With TbTemp

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                      "WHERE CD_NOTA_ENTRADA  = " & CLng(Val(ed_Entrada.Text))

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTemp, SQL)

                SQL = String.Empty

                ' When several titles match, the first row's code is used. When none exists, the
                ' code stays 0 and the installment phase is skipped.
                If .RecordCount > 0 Then CodLancamento = .Fields("CD_LANCAMENTO").Value Else CodLancamento = 0

                .Close()
                TbTemp = Nothing

            End With

            If CodLancamento > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Pagar."
                Application.DoEvents()

                TbTemp = New ADODB.Recordset

                With TbTemp

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " & _
                          "WHERE CD_ENTRADA = " & CLng(Val(ed_Entrada.Text))

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTemp, SQL)

                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        While Not .EOF

                            ' Each installment keeps its own number, and the current user's code
                            ' fills both user columns. The due date is written as yyyy-MM-dd text
                            ' rather than in the client's date format. A comma decimal becomes a
                            ' dot, so 150,75 is sent as 150.75. A Null barcode or digitable line
                            ' becomes an empty string through & "", and single quotes are doubled.
                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS" & _
                                            "(    CD_LANCAMENTO,            NR_PARCELA,                         CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO, " & _
                                            "                                                                                    VL_PARCELA, " & _
                                            "                                        DS_CODIGO_BARRA,                             DS_LINHA_DIGITAVEL) VALUES " & _
                                            "                                               (" & CodLancamento & " , " & .Fields("NR_PARCELA").Value & ", " & Codigo_Usuario & ", " & _
                                                                                                 Codigo_Usuario & ", CONVERT(DATETIME, '" & _
                                                                                                 Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & _
                                                                                                 Replace(.Fields("VL_PARCELA").Value, ",", ".") & ", '" & Replace(.Fields("DS_CODIGO_BARRA").Value & "", "'", "''") & "', " & _
                                                                                                 "'" & Replace(.Fields("DS_LINHA_DIGITAVEL").Value & "", "'", "''") & "')")

                            .MoveNext()

                        End While

                    End If

                    .Close()
                    TbTemp = Nothing

                End With

            End If

            CodLancamento = 0

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Creates one cash outflow for the entry from SEL_GERA_CAIXA_NOTAS_ENTRADA. VL_TOTAL is stored
    ''' as VL_SAIDA, DT_ENTRADA as the posting date, DT_EMISSAO as the accounting date, and the
    ''' view's CD_CLIENTE as CD_ENTIDADE.
    ''' </summary>
    Private Sub Gera_Caixa()

        Dim TbTemp As ADODB.Recordset
        Dim SQL As String

        Try

            TbTemp = New ADODB.Recordset

            With TbTemp

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " &
                      "WHERE CD_NOTA_ENTRADA  = " & CLng(Val(ed_Entrada.Text))

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTemp, SQL)

                SQL = String.Empty

                ' An existing cash entry with this CD_NOTA_ENTRADA ends the method, so repeated
                ' calls create at most one entry.
                If .RecordCount > 0 Then .Close() : Exit Sub

                If .RecordCount = 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamento no Caixa."
                    Application.DoEvents()

                    ' The description is a fixed text, and CD_ENTRADA is saved as CD_NOTA_ENTRADA
                    ' so the check above finds this row next time.
                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS" &
                                    "(CD_ENTIDADE, CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, " &
                                    "DT_CADASTRO, DT_ATUALIZACAO, " &
                                    " DS_REFERENTE,                                 " &
                                    " DS_OBS, NR_DOCUMENTO, VL_SAIDA, CD_NOTA_ENTRADA) SELECT " & vbTab & "    " & vbTab & vbTab & "                                           " &
                                    "CD_CLIENTE,  CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_ENTRADA,    DT_EMISSAO, " &
                                    " DT_CADASTRO, DT_ATUALIZACAO, " &
                                    "'Lancamento Automático Nota de Compra a Vista', " &
                                    "DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_ENTRADA FROM DBO.SEL_GERA_CAIXA_NOTAS_ENTRADA " &
                                    "WHERE CD_ENTRADA = " & CLng(Val(ed_Entrada.Text)))

                End If

                .Close()
                TbTemp = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes each form-level recordset only if it is open, since closing one that is not open
    ''' raises an ADO error. It then drops the references before handing the form to Libera_Form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Parcelas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbNFEntradaParcelas.State = ADODB.ObjectStateEnum.adStateOpen Then TbNFEntradaParcelas.Close()
            TbNFEntradaParcelas = Nothing

            If TbNFEntrada_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each configured key, pressed without Shift, runs exactly one action and returns. e.Shift = 0
    ''' is True when Shift is not held, and the And is evaluated in full. Handled stays False, so
    ''' the key is still processed normally afterwards.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Parcelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                Call Novo(0)
                ' When both value boxes are enabled, the second Focus call wins and
                ' txt_VlParcela_Moeda keeps the focus.
                If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
                If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()

                Exit Sub

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False

                Call Gravar(0)

                Exit Sub

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False

                Call Relatorio()

                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False

                Call Alterar()

                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False

                Call Excluir()

                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                ' Focus is moved before Cancelar runs, so that routine starts with one of the
                ' value boxes focused.
                If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
                If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()

                Call Cancelar()

                Exit Sub

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS")

                Exit Sub

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False

                Me.Close()

                Exit Sub

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Hands every key press on the form to Enter_Tab along with the form itself.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Parcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
