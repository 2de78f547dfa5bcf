' A partial form that works on one entry, keyed by the number in ed_Entrada. It normalizes and
' formats its numeric text boxes, loads the entry's rows from
' SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO into dgv_Detalhamento, and renumbers CD_ITEM in
' TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO. The Shown handler chooses the start-up path from the
' shared frm_Nome, and KeyDown maps the configured shortcut keys to the form's actions. On close,
' the form-level recordsets are closed and released before Libera_Form. Every method sends
' exceptions to Trata_Erros with its own name rather than raising them.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Security.Cryptography

Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings every value and total box to a numeric display, so later code that calls CDbl on
    ''' these boxes gets a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any text that IsNumeric rejects, including an empty box, becomes "0" here. Without
            ' this, the CDbl calls below would throw, and the Catch would leave the rest of the
            ' boxes unformatted.
            If Not IsNumeric(txt_VlBase_ISSQN.Text) Then txt_VlBase_ISSQN.Text = 0
            If Not IsNumeric(txt_VlBase_IRRF.Text) Then txt_VlBase_IRRF.Text = 0
            If Not IsNumeric(txt_VlBase_INSS.Text) Then txt_VlBase_INSS.Text = 0
            If Not IsNumeric(txt_VlBase_PIS.Text) Then txt_VlBase_PIS.Text = 0
            If Not IsNumeric(txt_VlBase_Cofins.Text) Then txt_VlBase_Cofins.Text = 0
            If Not IsNumeric(txt_VlBase_CSLL.Text) Then txt_VlBase_CSLL.Text = 0

            If Not IsNumeric(txt_Aliquota_INSS.Text) Then txt_Aliquota_INSS.Text = 0
            If Not IsNumeric(txt_Aliquota_ISSQN.Text) Then txt_Aliquota_ISSQN.Text = 0
            If Not IsNumeric(txt_Aliquota_IRRF.Text) Then txt_Aliquota_IRRF.Text = 0
            If Not IsNumeric(txt_Aliquota_PIS.Text) Then txt_Aliquota_PIS.Text = 0
            If Not IsNumeric(txt_Aliquota_Cofins.Text) Then txt_Aliquota_Cofins.Text = 0
            If Not IsNumeric(txt_Aliquota_CSLL.Text) Then txt_Aliquota_CSLL.Text = 0

            If Not IsNumeric(txt_VlINSS.Text) Then txt_VlINSS.Text = 0
            If Not IsNumeric(txt_VlISSQN.Text) Then txt_VlISSQN.Text = 0
            If Not IsNumeric(txt_VlIRRF.Text) Then txt_VlIRRF.Text = 0
            If Not IsNumeric(txt_VlPIS.Text) Then txt_VlPIS.Text = 0
            If Not IsNumeric(txt_VlCofins.Text) Then txt_VlCofins.Text = 0
            If Not IsNumeric(txt_VlCSLL.Text) Then txt_VlCSLL.Text = 0

            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_VlCSLL.Text) Then ed_VlCSLL.Text = 0
            If Not IsNumeric(ed_VlISSQN.Text) Then ed_VlISSQN.Text = 0
            If Not IsNumeric(ed_VlPIS.Text) Then ed_VlPIS.Text = 0
            If Not IsNumeric(ed_VlCofins.Text) Then ed_VlCofins.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(ed_VlINSS.Text) Then ed_VlINSS.Text = 0
            If Not IsNumeric(ed_VlIRRF.Text) Then ed_VlIRRF.Text = 0

            If Not IsNumeric(txt_VlTotal_PISCOFINS.Text) Then txt_VlTotal_PISCOFINS.Text = 0
            If Not IsNumeric(txt_VlContabil.Text) Then txt_VlContabil.Text = 0
            If Not IsNumeric(edTotalRetencoes.Text) Then edTotalRetencoes.Text = 0


            ' Only values 0 to 7 match a case, and any other value skips this step. Example: with
            ' 3 decimals, 1234.5 becomes "1,234.500" under a culture that uses comma grouping. The
            ' extra '#' placeholders don't change the group size, which comes from the culture.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#0")
                Case 1
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,#0.0")
                Case 2
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,##0.00")
                Case 3
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,###0.000")
                Case 4
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,####0.0000")
                Case 5
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,#####0.00000")
                Case 6
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,######0.000000")
                Case 7
                    txt_VlBase_INSS.Text = Format(CDbl(txt_VlBase_INSS.Text), "#,#######0.0000000")
            End Select

            ' This uses the same pattern table as above, but the decimal count comes from
            ' Numero_Casas_Decimais_Vl_Unitario instead.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#0")
                Case 1
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,#0.0")
                Case 2
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,##0.00")
                Case 3
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,###0.000")
                Case 4
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,####0.0000")
                Case 5
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,#####0.00000")
                Case 6
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,######0.000000")
                Case 7
                    txt_VlBase_ISSQN.Text = Format(CDbl(txt_VlBase_ISSQN.Text), "#,#######0.0000000")
            End Select

            ' These boxes are rounded to whole numbers only when they already hold a number, for
            ' example 12.6 becomes "13". Unlike the boxes above, non-numeric text is left as typed
            ' rather than forced to zero.
            If IsNumeric(txt_Imposto_IRRF.Text) Then txt_Imposto_IRRF.Text = Format(CDbl(txt_Imposto_IRRF.Text), "#0")
            If IsNumeric(txt_Imposto_PIS.Text) Then txt_Imposto_PIS.Text = Format(CDbl(txt_Imposto_PIS.Text), "#0")
            If IsNumeric(txt_Imposto_Cofins.Text) Then txt_Imposto_Cofins.Text = Format(CDbl(txt_Imposto_Cofins.Text), "#0")
            If IsNumeric(txt_Imposto_CSLL.Text) Then txt_Imposto_CSLL.Text = Format(CDbl(txt_Imposto_CSLL.Text), "#0")


            ' The "Standard" named format is applied last, so it decides what finally shows in
            ' each of these boxes.
            txt_VlBase_INSS.Text = Format(txt_VlBase_INSS.Text, "Standard")
            txt_VlBase_ISSQN.Text = Format(txt_VlBase_ISSQN.Text, "Standard")
            txt_VlBase_PIS.Text = Format(txt_VlBase_PIS.Text, "Standard")
            txt_VlBase_Cofins.Text = Format(txt_VlBase_Cofins.Text, "Standard")
            txt_VlBase_IRRF.Text = Format(CDbl(txt_VlBase_IRRF.Text), "Standard")
            txt_VlBase_CSLL.Text = Format(CDbl(txt_VlBase_CSLL.Text), "Standard")

            txt_Aliquota_INSS.Text = Format(txt_Aliquota_INSS.Text, "Standard")
            txt_Aliquota_ISSQN.Text = Format(txt_Aliquota_ISSQN.Text, "Standard")
            txt_Aliquota_IRRF.Text = Format(txt_Aliquota_IRRF.Text, "Standard")
            txt_Aliquota_PIS.Text = Format(txt_Aliquota_PIS.Text, "Standard")
            txt_Aliquota_Cofins.Text = Format(CDbl(txt_Aliquota_Cofins.Text), "Standard")
            txt_Aliquota_CSLL.Text = Format(CDbl(txt_Aliquota_CSLL.Text), "Standard")

            txt_VlINSS.Text = Format(txt_VlINSS.Text, "Standard")
            txt_VlISSQN.Text = Format(txt_VlISSQN.Text, "Standard")
            txt_VlIRRF.Text = Format(txt_VlIRRF.Text, "Standard")
            txt_VlPIS.Text = Format(txt_VlPIS.Text, "Standard")
            txt_VlCofins.Text = Format(CDbl(txt_VlCofins.Text), "Standard")
            txt_VlCSLL.Text = Format(CDbl(txt_VlCSLL.Text), "Standard")

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

            ed_VlCSLL.Text = Format(ed_VlCSLL.Text, "Standard")
            ed_VlISSQN.Text = Format(ed_VlISSQN.Text, "Standard")

            ed_VlPIS.Text = Format(ed_VlPIS.Text, "Standard")
            ed_VlCofins.Text = Format(ed_VlCofins.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_VlINSS.Text = Format(ed_VlINSS.Text, "Standard")
            ed_VlIRRF.Text = Format(ed_VlIRRF.Text, "Standard")
            txt_VlTotal_PISCOFINS.Text = Format(txt_VlTotal_PISCOFINS.Text, "Standard")
            txt_VlContabil.Text = Format(txt_VlContabil.Text, "Standard")
            edTotalRetencoes.Text = Format(edTotalRetencoes.Text, "Standard")

            ' This is reached only when no step threw. After an error, the status keeps the
            ' "Formatando Campos." text.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to the entry's rows in CD_ITEM order through a new DataSet and
    ''' BindingSource on each call, then restores the selection to Linha_Atual.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim vsql As String = ""

            Dim oDs As New DataSet
            Dim oBind As New BindingSource

            ' CLng throws on a non-numeric entry number before the loading state starts, so
            ' control goes straight to the Catch.
            vsql = "SELECT * " &
                   "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO " &
                   "WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") " &
                   "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' Paired with Loading_Fim below. An exception in between reaches the Catch, where
            ' Trata_Erros ends the loading state.
            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills oDs under the table name that DataMember reads back on the
            ' next lines. The two names must stay identical, or the Tables lookup returns Nothing
            ' and the binding fails.
            Call Set_Data_Pesquisa(vsql, oDs, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", 0)

            oBind.DataSource = oDs
            oBind.DataMember = oDs.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO").TableName

            dgv_Detalhamento.DataSource = oBind

            ' When the entry has no rows, its rows in TBL_CONTABIL_LANCAMENTOS_CTB with CD_ORIGEM
            ' 30 are deleted, matched by CD_LANCAMENTO equal to the entry number.
            If dgv_Detalhamento.RowCount = 0 Then
                CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & CLng(ed_Entrada.Text) & " AND CD_ORIGEM = 30")

                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Linha_Atual 0 keeps the grid's default selection. For a larger value, row 0 is
                ' deselected first and that row is selected instead. It must be below RowCount:
                ' with 3 rows, 2 selects the last row, while 3 throws and goes to the Catch.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False

                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entry's CD_ITEM values to 1..n, keeping their ascending order, by running one
    ''' UPDATE per row. Example: items 2, 5, 9 become 1, 2, 3. Because rows are visited in ascending
    ''' order, each target number i is never above the current value, and it is already free:
    ''' earlier rows now hold 1..i-1 and later rows hold larger values. This holds only while
    ''' CD_ITEM values within the entry are distinct, because a repeated value would let one UPDATE
    ''' change both rows.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim T_NFEntradaItens As New ADODB.Recordset
        Try
            Dim vsql As String
            With T_NFEntradaItens
                .ActiveConnection = CnBanco
                ' A client-side cursor reads the rows once when it opens, so the UPDATEs sent
                ' through CnBanco in the loop don't move or change the rows being walked.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' ORDER BY CD_ITEM makes the new numbering follow ascending item order.
                vsql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
                'Chama a procedure de abertura de conexoes
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, T_NFEntradaItens, vsql)

                vsql = ""

                If .RecordCount > 0 Then
                    Dim i As Integer = 1
                    .MoveFirst()
                    Do While .EOF = False
                        Dim vsql_Anterior As String
                        ' The old number is taken from the recordset snapshot. The new number
                        ' comes from the loop counter i, which starts at 1.
                        vsql_Anterior = "UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO SET CD_ITEM = " & i & " WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")"
                        CnBanco.Execute(vsql_Anterior)

                        i = i + 1
                        .MoveNext()
                    Loop
                End If


                .Close()
                T_NFEntradaItens = Nothing
            End With
        Catch ex As Exception
            ' State 1 is the ADO open state. The recordset is closed here only if the error
            ' happened while it was still open.
            If T_NFEntradaItens IsNot Nothing AndAlso T_NFEntradaItens.State = 1 Then T_NFEntradaItens.Close()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the code columns, left-aligns the description and right-aligns the amount columns.
    ''' Each named column must already exist in the grid, or the lookup yields Nothing and the lines
    ''' after it are skipped through the Catch.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_NATUREZA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_NATUREZA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("VL_INSS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ISSQN").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_IRRF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_PIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_COFINS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_CSLL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With this off, later DataSource assignments such as the one in Carrega_Grid_Itens
            ' add no columns for other fields of the view.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed only when it is in the open state (1), and then released. All three
    ''' must still be assigned at this point: a Nothing reference throws on .State, which skips the
    ''' rest of the cleanup and Libera_Form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Imposto_Retido_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNFEntradaItens.State = 1 Then TbNFEntradaItens.Close()
            TbNFEntradaItens = Nothing
            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Imposto_Retido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each configured key triggers its action only when Shift is not held. Handled stays
            ' False, so the key still reaches other handlers.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                ' Focus moves to txt_CME after Novo has run, and only if Novo left that box
                ' enabled.
                If txt_CME.Enabled Then txt_CME.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' In contrast to Novo, focus moves to txt_CME before Cancelar runs, using the
                ' box's enabled state as it was before cancelling.
                If txt_CME.Enabled Then txt_CME.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table and view names passed here are the same ones that the grid load and
                ' the renumbering use.
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Imposto_Retido_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Every key press is handed to Enter_Tab together with this form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The start-up path depends on frm_Nome, which the opening code sets before showing the form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Imposto_Retido_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    ' With a searched code above zero, only Localizar runs and the handler exits,
                    ' skipping header alignment, the loads below and maximizing. A code of zero or
                    ' less falls through to the normal load.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            Select Case frm_Nome
                Case "GERAR_RETIDOS"
                    ' Generation runs only while the grid is still empty after the header and
                    ' totals loads, so reopening an entry that already has rows doesn't generate
                    ' them again.
                    If dgv_Detalhamento.RowCount > 0 Then Exit Sub


                    ' The entry code, date and invoice total are read from the default instance of
                    ' frm_NotaFiscal_Entrada, so that form must still hold the invoice being
                    ' processed.
                    Call Gerar_Impostos_Retidos(Me, frm_NotaFiscal_Entrada.lbl_Cod.Text, frm_NotaFiscal_Entrada.txt_DtEntrada.Text,
                                                frm_NotaFiscal_Entrada.ed_VlTotalNF.Text)

                    ' The grid is reloaded so that the rows just generated become visible.
                    Call Carrega_Grid_Itens()
            End Select



        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

End Class
