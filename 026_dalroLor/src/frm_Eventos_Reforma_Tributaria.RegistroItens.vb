' Holds the record and item handling of the tax-reform event screen. It loads a saved event by
' code, searches, deletes and cancels, routes toolbar buttons and shortcut keys, and edits the
' item grid through a side panel. Campos_Item ties each grid column to the panel control that
' shows it: a double click copies the current row into the panel, btnAtualizarItem writes the
' panel back into the row with the same NR_ITEM, and remove takes the row out. Item totals and
' presumed-credit values are recomputed from panel text through Numero as fields change.
' Carrega_Evento sets the note type and note before calling Localizar, and sets author,
' indicators, date and cancellation code after it.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Eventos_Reforma_Tributaria
    Inherits System.Windows.Forms.Form

    ' The item panel's fields and the grid columns they show (Gravar saves the grid's columns).
    Private Function Campos_Item() As List(Of KeyValuePair(Of String, Control))
        ' The list is built anew on each call. txtBaseCreditoPresumido is paired with both base
        ' columns, IBS and CBS. Reading a row fills it from the CBS column, which comes later in
        ' the list. Writing back puts the same base into both columns.
        Return New List(Of KeyValuePair(Of String, Control)) From {
            New KeyValuePair(Of String, Control)("CD_ID", txtId),
            New KeyValuePair(Of String, Control)("NR_ITEM", txtItem),
            New KeyValuePair(Of String, Control)("NR_ITEM_NFE", txtItemNFe),
            New KeyValuePair(Of String, Control)("CD_MATERIAL", txtProduto),
            New KeyValuePair(Of String, Control)("DS_MATERIAL", lblProduto),
            New KeyValuePair(Of String, Control)("DS_UNIDADE", lblUnidade),
            New KeyValuePair(Of String, Control)("NR_QUANTIDADE", txtQuantidade),
            New KeyValuePair(Of String, Control)("VL_UNITARIO", txtVlUnitario),
            New KeyValuePair(Of String, Control)("VL_TOTAL", txtVlTotal),
            New KeyValuePair(Of String, Control)("VL_CBS", txtVlCbs),
            New KeyValuePair(Of String, Control)("VL_IBS_ESTADUAL", txtVlIbsEstadual),
            New KeyValuePair(Of String, Control)("VL_IBS_MUNICIPAL", txtVlIbsMunicipal),
            New KeyValuePair(Of String, Control)("VL_CREDITO_IBS", txtVlCreditoIbs),
            New KeyValuePair(Of String, Control)("VL_CREDITO_CBS", txtVlCreditoCbs),
            New KeyValuePair(Of String, Control)("NR_QUANTIDADE_NOTA", txtQuantidadeNota),
            New KeyValuePair(Of String, Control)("VL_UNITARIO_NOTA", txtVlUnitarioNota),
            New KeyValuePair(Of String, Control)("VL_TOTAL_NOTA", txtVlTotalNota),
            New KeyValuePair(Of String, Control)("VL_CBS_NOTA", txtVlCbsNota),
            New KeyValuePair(Of String, Control)("VL_IBS_ESTADUAL_NOTA", txtVlIbsEstadualNota),
            New KeyValuePair(Of String, Control)("VL_IBS_MUNICIPAL_NOTA", txtVlIbsMunicipalNota),
            New KeyValuePair(Of String, Control)("VL_IMPOSTO_SELETIVO_NOTA", txtVlImpostoSeletivoNota),
            New KeyValuePair(Of String, Control)("CD_CREDITO_PRESUMIDO", txtCodigoCreditoPresumido),
            New KeyValuePair(Of String, Control)("VL_BASE_CREDITO_PRESUMIDO_IBS", txtBaseCreditoPresumido),
            New KeyValuePair(Of String, Control)("VL_CREDITO_PRESUMIDO_IBS", txtValorCreditoPresumidoIBS),
            New KeyValuePair(Of String, Control)("VL_BASE_CREDITO_PRESUMIDO_CBS", txtBaseCreditoPresumido),
            New KeyValuePair(Of String, Control)("VL_CREDITO_PRESUMIDO_CBS", txtValorCreditoPresumidoCBS)}
    End Function

    ''' <summary>
    ''' Text that IsNumeric rejects, blank included, counts as 0, so the total formulas never throw.
    ''' For example, quantity "3" with an empty unit price gives 0.
    ''' </summary>
    Private Shared Function Numero(ByVal Texto As String) As Double
        Return If(IsNumeric(Texto), CDbl(Texto), 0)
    End Function

#Region "Registro"
    ''' <summary>Shows the saved event CD_EVENTO = Codigo: its kind of note, note and event, which Localizar then loads with its items.</summary>
    Private Sub Carrega_Evento(ByVal Codigo As Long)
        Try
            ' The event code goes in as the value of the ? placeholder rather than being joined
            ' into the SQL text.
            Dim Evento As DataTable = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA WHERE CD_EVENTO = ?", Codigo))
            ' An unknown code only puts an error icon on txtCodigo; the fields already on screen
            ' are left as they were.
            If Evento.Rows.Count = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txtCodigo, "Nenhum Evento com este Código.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Dim Linha As DataRow = Evento.Rows(0)

            ' Index 0 is never compared. An item matches when the number before " - " in its text
            ' equals NR_EVENTO; for example, item "110 - ..." matches when NR_EVENTO is 110. With
            ' no match, the selection stays as it was.
            For i As Integer = 1 To cmbEvento.Items.Count - 1
                If Val(Split(cmbEvento.Items(i).ToString(), " - ")(0)) = Val(Convert.ToString(Linha("NR_EVENTO"))) Then cmbEvento.SelectedIndex = i : Exit For
            Next
            ' The stored number is used directly as the list index; a null column reads as Val("")
            ' = 0 and picks index 0.
            cmbTipoLancamento.SelectedIndex = CInt(Val(Convert.ToString(Linha("NR_TIPO_LANCAMENTO"))))
            txtLancamento.Text = Convert.ToString(Linha("CD_LANCAMENTO"))
            ' The fields below are written after Localizar, so the event's stored values are the
            ' last ones put into those controls.
            Call Localizar()

            For i As Integer = 1 To cmbAutorEvento.Items.Count - 1
                If Val(Split(cmbAutorEvento.Items(i).ToString(), " - ")(0)) = Val(Convert.ToString(Linha("NR_AUTOR_EVENTO"))) Then cmbAutorEvento.SelectedIndex = i : Exit For
            Next
            ' The indicator is 1 when the column holds 1 or the text "true" in any case. Null or
            ' anything else gives index 0.
            cmbIndicadorQuitacao.SelectedIndex = If(Val(Convert.ToString(Linha("X_INDICADOR_QUITACAO"))) = 1 OrElse Convert.ToString(Linha("X_INDICADOR_QUITACAO")).ToUpper() = "TRUE", 1, 0)
            cmbIndicadorAceitacao.SelectedIndex = If(Val(Convert.ToString(Linha("X_INDICADOR_ACEITACAO"))) = 1 OrElse Convert.ToString(Linha("X_INDICADOR_ACEITACAO")).ToUpper() = "TRUE", 1, 0)
            ' A null or non-date value leaves the field empty; a date is shown as dd/MM/yyyy.
            txtDataPrevisaoEntrega.Text = If(IsDate(Linha("DT_PREVISAO_ENTREGA")), Format(CDate(Linha("DT_PREVISAO_ENTREGA")), "dd/MM/yyyy"), "")
            txtCodigoCancelamento.Text = Convert.ToString(Linha("CD_EVENTO_CANCELAMENTO"))
            ' Clears the "no event" icon left by an earlier failed lookup.
            Provider_Erro(frm_Principal.ErrorProvider, txtCodigo, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The saved events in the generic search (code, event, note, access key); returns the chosen CD_EVENTO, 0 with none.</summary>
    Private Function Pesquisar_Evento(ByVal Titulo As String) As Long
        ' Reset before the dialog opens, so a pick from an earlier search is never returned when
        ' the user closes without choosing.
        Codigo_Pesquisado = Nothing

        Dim Parametros As New ParametrosPesquisa
        Parametros.tituloFormulario = Titulo
        Parametros.AdicionarColunaGrid("Código", "CD_EVENTO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Evento", "NR_EVENTO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Lançamento", "CD_LANCAMENTO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Chave NF-e", "NR_CHAVE_NFE", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.tabelaPesquisa = "TBL_EVENTOS_REFORMA_TRIBUTARIA"
        Parametros.sqlPesquisa = "SELECT CD_EVENTO, NR_EVENTO, CD_LANCAMENTO, NR_CHAVE_NFE FROM TBL_EVENTOS_REFORMA_TRIBUTARIA"

        ' ShowDialog is modal, so Codigo_Pesquisado is read only after the search window closes;
        ' anything not above 0 comes back as 0.
        Dim Tela As New frmPesquisaPadraoPraticagem(Parametros, 0)
        Tela.ShowDialog()

        Return If(Codigo_Pesquisado > 0, CLng(Codigo_Pesquisado), 0)
    End Function

    Private Sub Pesquisar()
        Dim Codigo As Long = Pesquisar_Evento("Pesquisa de Eventos da Reforma Tributária")
        If Codigo > 0 Then Call Carrega_Evento(Codigo)
    End Sub

    Private Sub Editar()
        ' The shortcut key obeys the same enabled state as the button, so Edit can't be reached by
        ' keyboard when the toolbar blocks it.
        If btn_Editar.Enabled = False Then Exit Sub
        Call Controla_Botoes(3)
    End Sub

    Private Sub Excluir()
        Try
            ' Needs a numeric code in txtCodigo, meaning an event loaded from the database.
            If btn_Excluir.Enabled = False OrElse Not IsNumeric(txtCodigo.Text) Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            If MsgBox("Confirma Exclusão do Evento : " & txtCodigo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text paint before the deletes run.
            Application.DoEvents()
            ' The item rows are deleted first, then the event row, both by the same CD_EVENTO.
            Executar_Consulta("DELETE FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA_ITENS WHERE CD_EVENTO = ?", CLng(txtCodigo.Text))
            Executar_Consulta("DELETE FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA WHERE CD_EVENTO = ?", CLng(txtCodigo.Text))

            Call Novo(2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A saved event is shown again as stored; a new one is dropped.</summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Call Carrega_Evento(CLng(txtCodigo.Text))
        Else
            Call Novo(2)
        End If
    End Sub

    ''' <summary>
    ''' Every screen command is reached here by key code as well as by its button. Save runs only
    ''' while btn_Salvar is enabled.
    ''' </summary>
    Private Sub frm_Eventos_Reforma_Tributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' With Shift held, no shortcut fires at all.
            If e.Shift Then Exit Sub
            Select Case CInt(e.KeyCode)
                Case Cd_Novo
                    Call Novo(0)
                Case Cd_Salvar
                    If btn_Salvar.Enabled Then Call Gravar(0)
                Case Cd_Pesquisar
                    Call Pesquisar()
                Case Cd_Editar
                    Call Editar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_EVENTOS_REFORMA_TRIBUTARIA", "")
                Case Cd_Sair
                    Me.Close()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Eventos_Reforma_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Call Novo(0)
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        If btn_Salvar.Enabled Then Call Gravar(0)
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Call Editar()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Call Excluir()
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Pesquisar()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Call Informacao_Tabelas(Me, "TBL_EVENTOS_REFORMA_TRIBUTARIA", "")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txtCodigo.Text) Then
            ' frm_Nome carries this screen's name to the screen opened next. The history opens
            ' only for a numeric code, that is, a saved event.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' Text equal to txt_DescCampo is skipped. A numeric code loads that event, and other text
        ' does nothing. Validation is never cancelled here.
        If txtCodigo.Text = txt_DescCampo Then Exit Sub
        If IsNumeric(txtCodigo.Text) Then Call Carrega_Evento(CLng(txtCodigo.Text))
    End Sub

    ''' <summary>The event this one cancels (Gravar stores it as CD_EVENTO_CANCELAMENTO), picked among the saved events.</summary>
    Private Sub btnEventosCancelamento_Click(sender As Object, e As EventArgs) Handles btnEventosCancelamento.Click
        Try
            Dim Codigo As Long = Pesquisar_Evento("Evento a Cancelar")
            If Codigo > 0 Then txtCodigoCancelamento.Text = Codigo
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txtDataPrevisaoEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataPrevisaoEntrega.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataPrevisaoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtDataPrevisaoEntrega.Validating
        Try
            ' An empty date is accepted. A date that Format_Data rejects cancels validation, so
            ' focus stays in the field.
            If Trim(txtDataPrevisaoEntrega.Text) = "" Then
            ElseIf Format_Data(txtDataPrevisaoEntrega, txtDataPrevisaoEntrega.Text) = False Then
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtDataPrevisaoEntrega, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Itens"
    ''' <summary>Puts the grid's current item into the item panel to be changed.</summary>
    Private Sub dgvItens_DoubleClick(sender As Object, e As EventArgs) Handles dgvItens.DoubleClick
        Try
            If dgvItens.CurrentRow Is Nothing Then Exit Sub
            ' Columns missing from the grid are skipped, and null cells become empty text.
            For Each Item In Campos_Item()
                If dgvItens.Columns.Contains(Item.Key) Then
                    Item.Value.Text = Convert.ToString(dgvItens.CurrentRow.Cells(Item.Key).Value)
                End If
            Next
            ' Focus is moved only when the quantity box can take it.
            If txtQuantidade.Visible AndAlso txtQuantidade.Enabled Then txtQuantidade.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgvItens_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvItens.KeyDown
        ' Enter loads the row into the panel and Delete removes it. Handled keeps the grid from
        ' also acting on the key.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Call dgvItens_DoubleClick(sender, e)
        ElseIf e.KeyCode = Keys.Delete Then
            e.Handled = True
            Call btnRemoverItem_Click(sender, e)
        End If
    End Sub

    ''' <summary>Writes the item panel back into the grid row of the same item (the one shown with a double click).</summary>
    Private Sub btnAtualizarItem_Click(sender As Object, e As EventArgs) Handles btnAtualizarItem.Click
        Try
            ' The target row is found by NR_ITEM text equal to txtItem, not by the current row, so
            ' moving the selection after a double click does not change which row is written. With
            ' no match, nothing happens.
            Dim Linha As DataGridViewRow = dgvItens.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) Not r.IsNewRow AndAlso Convert.ToString(r.Cells("NR_ITEM").Value) = txtItem.Text)
            If Linha Is Nothing Then Exit Sub
            For Each Item In Campos_Item()
                ' CD_ID and NR_ITEM are never overwritten, because they identify the row.
                If dgvItens.Columns.Contains(Item.Key) AndAlso Item.Key <> "CD_ID" AndAlso Item.Key <> "NR_ITEM" Then
                    Linha.Cells(Item.Key).Value = Item.Value.Text
                End If
            Next
            dgvItens.Refresh()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Takes the grid's current item out of the event (Gravar saves the rows left).</summary>
    Private Sub btnRemoverItem_Click(sender As Object, e As EventArgs) Handles btnRemoverItem.Click
        Try
            If dgvItens.CurrentRow Is Nothing OrElse dgvItens.CurrentRow.IsNewRow Then Exit Sub
            If MsgBox("Confirma Remover o Item: " & Convert.ToString(dgvItens.CurrentRow.Cells("DS_MATERIAL").Value) & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' A bound row is deleted through its DataRowView, which marks the DataRow as deleted.
            ' A grid with a data source won't accept Rows.Remove. An unbound row is removed from
            ' the grid directly.
            If TypeOf dgvItens.CurrentRow.DataBoundItem Is DataRowView Then
                CType(dgvItens.CurrentRow.DataBoundItem, DataRowView).Delete()
            Else
                dgvItens.Rows.Remove(dgvItens.CurrentRow)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtQuantidade.KeyDown
        ' Enter in the quantity box writes the panel back into the grid at once.
        If e.KeyCode = Keys.Enter Then Call btnAtualizarItem_Click(sender, e)
    End Sub

    ''' <summary>The event's quantity of an item can not pass the note's; the item total follows it.</summary>
    Private Sub txtQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txtQuantidade.Validating
        ' A blank quantity passes without recomputing the total.
        If Trim(txtQuantidade.Text) = "" Then Exit Sub
        If Not IsNumeric(txtQuantidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "Quantidade Inválida.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
        ElseIf IsNumeric(txtQuantidadeNota.Text) AndAlso CDbl(txtQuantidade.Text) > CDbl(txtQuantidadeNota.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "Quantidade Maior que a da Nota.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "", ErrorIconAlignment.MiddleLeft)
            ' Total is quantity times unit price with two decimals. For example, 2 × 10.5 gives
            ' 21.00, written with the current culture's decimal separator.
            txtVlTotal.Text = Format(Numero(txtQuantidade.Text) * Numero(txtVlUnitario.Text), "0.00")
        End If
    End Sub

    Private Sub txtVlUnitario_TextChanged(sender As Object, e As EventArgs) Handles txtVlUnitario.TextChanged
        ' A unit price change updates the total on every keystroke, while a quantity change does
        ' so only when it is validated.
        txtVlTotal.Text = Format(Numero(txtQuantidade.Text) * Numero(txtVlUnitario.Text), "0.00")
    End Sub

    Private Sub txtQuantidadeNota_Validating(sender As Object, e As CancelEventArgs) Handles txtQuantidadeNota.Validating
        ' Same formula for the note's own quantity and unit price.
        txtVlTotalNota.Text = Format(Numero(txtQuantidadeNota.Text) * Numero(txtVlUnitarioNota.Text), "0.00")
    End Sub

    Private Sub txtVlUnitarioNota_TextChanged(sender As Object, e As EventArgs) Handles txtVlUnitarioNota.TextChanged
        txtVlTotalNota.Text = Format(Numero(txtQuantidadeNota.Text) * Numero(txtVlUnitarioNota.Text), "0.00")
    End Sub
#End Region

#Region "Crédito Presumido"
    Private Sub btnCreditoPresumido_Click(sender As Object, e As EventArgs) Handles btnCreditoPresumido.Click
        Try
            ' frm_Nome tells the screen opened next which form called it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCreditoPresumidoIbsCbs, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The presumed credit (CD_ID of TBL_CREDITO_PRESUMIDO_IBS_CBS): its code goes with the items, its name beside the field.</summary>
    Private Sub txtCreditoPresumido_TextChanged(sender As Object, e As EventArgs) Handles txtCreditoPresumido.TextChanged
        Try
            ' Only numeric text is looked up, by CD_ID. The table's CD_CREDITO_PRESUMIDO goes into
            ' txtCodigoCreditoPresumido, which Campos_Item maps to the item column of the same
            ' name.
            If IsNumeric(txtCreditoPresumido.Text) Then
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT CD_CREDITO_PRESUMIDO, DS_CREDITO_PRESUMIDO FROM DBO.TBL_CREDITO_PRESUMIDO_IBS_CBS WHERE CD_ID = ?", CLng(txtCreditoPresumido.Text))
                ' An unknown CD_ID clears the code and name and shows an error icon.
                If Rst.EOF Then
                    txtCodigoCreditoPresumido.Text = ""
                    lblCreditoPresumido.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txtCreditoPresumido, "Nenhum Crédito Presumido com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    txtCodigoCreditoPresumido.Text = Convert.ToString(Rst.Fields("CD_CREDITO_PRESUMIDO").Value)
                    lblCreditoPresumido.Text = Convert.ToString(Rst.Fields("DS_CREDITO_PRESUMIDO").Value)
                    Provider_Erro(frm_Principal.ErrorProvider, txtCreditoPresumido, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
            Else
                ' Non-numeric text clears both fields without an error icon.
                txtCodigoCreditoPresumido.Text = ""
                lblCreditoPresumido.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The credit values are the base times each rate (percent).</summary>
    Private Sub txtBaseCreditoPresumido_TextChanged(sender As Object, e As EventArgs) Handles txtBaseCreditoPresumido.TextChanged
        ' Only a change of base triggers this; a change of rate alone is not recomputed here. For
        ' example, base 1000 at rate 0.1 gives 1.00.
        txtValorCreditoPresumidoIBS.Text = Format(Numero(txtBaseCreditoPresumido.Text) * Numero(txtAliquotaCreditoPresumidoIBS.Text) / 100, "0.00")
        txtValorCreditoPresumidoCBS.Text = Format(Numero(txtBaseCreditoPresumido.Text) * Numero(txtAliquotaCreditoPresumidoCBS.Text) / 100, "0.00")
    End Sub
#End Region

End Class
