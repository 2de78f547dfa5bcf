' Validates and looks up the filter fields of the promotional materials screen, and lets the user
' pick grid rows and change the promotion period of the picked rows. The branch code is checked
' with an ADODB query, and the brand code is resolved through _contexto, either from typed text or
' from the code that the search form leaves in Codigo_Pesquisado. The "Selecionado" cell of each
' dgv_Detalhamento row holds 1 or 0, and RetornarCodigoPromocoesSelecionadas turns the rows
' holding 1 into a list of CD_ID values. btn_Ajustar_Click runs ValidarRestricoesAtualizacao
' first, and AjustarDatasPromocoes only runs when that returns True.
Imports Mivorio.Empresarial

Partial Public Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

#Region "Context"
#End Region

#Region "Validating"
#Region "Filial"
    ''' <summary>
    ''' Rotina que Irá Fazer as Verificações da Filial.
    ''' </summary>
    ''' <param name="sender">Parâmetro que é Passado pelo Sistema</param>
    ''' <param name="e">Parâmetros que É Passado para a Funçaõ.</param>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty branch goes straight to Provider_Erro with an empty message and leaves the
            ' label and e.Cancel untouched, so the user can leave the field blank.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' When the text equals txt_DescCampo, the handler returns before any lookup, and
                ' the label and error icon stay as they are.
                If txt_Filial.Text = txt_DescCampo Then Exit Sub
                ' Non-numeric text skips the query, clears the label and does not cancel, so focus
                ' can leave the field.
                If IsNumeric(txt_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    ' DoEvents lets the status bar repaint with the waiting message before the
                    ' query blocks the UI thread.
                    Application.DoEvents()
                    Dim Rst_Filial As New ADODB.Recordset
                    With Rst_Filial
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount report the real row count, which
                        ' the zero-row check below relies on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim Sql_Buscar As String

                    ' The filter uses both the typed branch code and the current Codigo_Empresa,
                    ' so a branch code from another company counts as not found.
                    Sql_Buscar = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Filial, Sql_Buscar)
                    Sql_Buscar = String.Empty

                    ' With zero rows, e.Cancel keeps focus in the field until a valid code is
                    ' typed or the text is cleared.
                    If Rst_Filial.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first row's DS_FILIAL is shown.
                        lbl_Filial.Text = Rst_Filial.Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Rst_Filial.Close()
                    Rst_Filial = Nothing
                Else
                    lbl_Filial.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Errors are reported with the handler name appended, and e.Cancel is not set, so
            ' focus can still move on.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Marca"
    Private Sub txt_Marca_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Marca.KeyDown
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Marca.KeyPress
    End Sub

    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        ' Empty or non-numeric text returns at once, so the label keeps whatever brand it showed
        ' before.
        If String.IsNullOrEmpty(txt_Marca.Text) OrElse Not IsNumeric(txt_Marca.Text) Then Exit Sub

        ' Text that is not numeric is left without a lookup. When no brand matches, the text and the label
        ' keep their previous values.
        Dim marca = _contexto.BuscarTodosRegistros(Of BD.Tabelas.MaterialMarca).
            FirstOrDefault(Function(X) X.Codigo = CDbl(txt_Marca.Text))

        If Not marca Is Nothing Then
            txt_Marca.Text = marca.Codigo
            lbl_Marca.Text = marca.Descricao
        End If
    End Sub
#End Region
#End Region

#Region "Button Click"
#Region "btn_Filial"
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name before the branch search opens, while the brand
            ' button uses the name with a "_Marca" suffix, so the two searches are told apart.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "btn_Marca"
    Private Sub btn_Marca_Click(sender As Object, e As EventArgs) Handles btn_Marca.Click
        frm_Nome = Me.Name & "_Marca"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Promocao_Marca", False, False)

        ' Only a code above zero triggers the lookup, and a code with no matching brand leaves
        ' both the text box and the label unchanged.
        If Codigo_Pesquisado > 0 Then
            Dim marca = _contexto.BuscarTodosRegistros(Of BD.Tabelas.MaterialMarca).
                FirstOrDefault(Function(X) X.Codigo = Codigo_Pesquisado)

            If Not marca Is Nothing Then
                txt_Marca.Text = marca.Codigo
                lbl_Marca.Text = marca.Descricao
            End If
        End If
    End Sub
#End Region

#Region "btn_ProdutoPromocao"
    Private Sub btn_ProdutoPromocao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnProdutoPromocao.Click
        Try
            ' Each click flips the group box, and the "Selecionado" column and the mark-all button
            ' follow its new visibility.
            grbPromocao.Visible = Not grbPromocao.Visible
            dgv_Detalhamento.Columns("Selecionado").Visible = grbPromocao.Visible
            btnMarcarTodos.Visible = grbPromocao.Visible
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region

#Region "Click Rows"
    Private Sub dgv_Detalhamento_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellClick
        ' An empty cell is read as 0, and the current row is used rather than the clicked cell, so
        ' a click on any cell of a row toggles that row.
        Dim flgMarcado = If(IsNothing(dgv_Detalhamento.CurrentRow.Cells("Selecionado").Value), 0, dgv_Detalhamento.CurrentRow.Cells("Selecionado").Value)
        Try
            ' A value of 0 becomes 1, and any other value becomes 0.
            dgv_Detalhamento.CurrentRow.Cells("Selecionado").Value = If(flgMarcado = 0, 1, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MarcarTodos_Click(sender As Object, e As EventArgs) Handles btnMarcarTodos.Click
        Try
            btnMarcarTodos.Text = If(btnMarcarTodos.Text = "Marcar Todos", "Desmarcar Todos", "Marcar Todos")
            If dgv_Detalhamento.Rows.Count > 0 Then
                For Each row As DataGridViewRow In dgv_Detalhamento.Rows
                    ' Every row gets the same value: ticked when marking all, unticked when
                    ' unmarking all. The caption alternates on every click, whatever state the rows are
                    ' in.
                    dgv_Detalhamento.Rows(row.Index).Cells("Selecionado").Value = If(btnMarcarTodos.Text = "Desmarcar Todos", 1, 0)
                Next
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Ajustes - Validating"
    Private Sub txt_DataInicioAjuste_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataInicioAjuste.Validating
        Try
            ' When Format_Data returns False, validation is cancelled and focus stays in the start
            ' date.
            If txtDataInicioAjuste.Text <> "" Then
                If Not Format_Data(txtDataInicioAjuste, txtDataInicioAjuste.Text) Then
                    e.Cancel = True
                Else
                    ' A blank or invalid end date takes the start date, so typing only 10/03 gives
                    ' a one-day period from 10/03 to 10/03.
                    If Not IsDate(txtDataFimAjuste.Text) Then txtDataFimAjuste.Text = txtDataInicioAjuste.Text
                    Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioAjuste, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txtDataFimAjuste, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Clearing the start date also clears the end date, and validation is not
                ' cancelled.
                Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioAjuste, "A Data de Inínio a Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txtDataFimAjuste.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DataFimAjuste_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataFimAjuste.Validating
        Try
            If txtDataFimAjuste.Text <> "" Then
                If Not Format_Data(txtDataFimAjuste, txtDataFimAjuste.Text) Then
                    e.Cancel = True
                Else
                    ' A valid end date with no valid start date marks the start field, not the end
                    ' field.
                    If Not IsDate(txtDataInicioAjuste.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioAjuste, "A Data de Inínio a Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    ElseIf CDate(txtDataFimAjuste.Text) < CDate(txtDataInicioAjuste.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtDataFimAjuste, "A Data Final deve ser Maior que a Data Inicial da Promoção.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txtDataInicioAjuste, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txtDataFimAjuste, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' An empty end date only shows the message and does not cancel, so focus can still
                ' leave.
                Provider_Erro(frm_Principal.ErrorProvider, txtDataFimAjuste, "A Data do Fim da Promoção é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "btn_Ajustar"
    Private Sub btn_Ajustar_Click(sender As Object, e As EventArgs) Handles btnAjustar.Click
        Try
            ' No repository call happens unless every restriction passes.
            If ValidarRestricoesAtualizacao() Then
                AjustarDatasPromocoes()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function ValidarRestricoesAtualizacao() As Boolean
        Dim mensagem As String = String.Empty
        ' The selection is read from the same "Selecionado" values that the grid click and
        ' mark-all handlers write.
        If Not RetornarCodigoPromocoesSelecionadas().Any Then
            mensagem += $"- Selecione pelo menos 1 registro.{Environment.NewLine}"
        End If
        If String.IsNullOrEmpty(txtDataInicioAjuste.Text) Then
            mensagem += $"- Informe a Data Inicial para ajuste.{Environment.NewLine}"
        End If
        If String.IsNullOrEmpty(txtDataFimAjuste.Text) Then
            mensagem += $"- Informe a Data Final para ajuste.{Environment.NewLine}"
        End If
        ' The order is compared only when both texts parse as dates, so non-date text is not
        ' reported here.
        If IsDate(txtDataInicioAjuste.Text) AndAlso IsDate(txtDataFimAjuste.Text) AndAlso CDate(txtDataFimAjuste.Text) < CDate(txtDataInicioAjuste.Text) Then
            mensagem += $"- A Data Final deve ser Maior que a Data Inicial.{Environment.NewLine}"
        End If

        ' Any text collected above means at least one restriction failed, and all failures are
        ' shown together in one message.
        If mensagem.Any Then
            MsgBox($"Existem restrições:{Environment.NewLine}{mensagem}", MsgBoxStyle.Critical, My.Application.Info.Title)
            Return False
        End If
        Return True
    End Function

    Private Function RetornarCodigoPromocoesSelecionadas() As List(Of Integer)
        Dim gridRows = dgv_Detalhamento.Rows.OfType(Of DataGridViewRow).ToList()
        ' Rows whose "Selecionado" value is 1 are kept, and each one's CD_ID value is parsed into
        ' an Integer id.
        Return gridRows.Where(Function(x) x.Cells("Selecionado").Value = 1).Select(Function(y) Int32.Parse(y.Cells("CD_ID").Value)).ToList()
    End Function

    Private Sub AjustarDatasPromocoes()
        ' DefaultButton2 makes No the default button, so pressing Enter does not confirm the
        ' change.
        If MsgBox("Confirmar a alteração do período da promoção?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            ' Before this point the date texts are checked for being non-empty and, when both are dates, for their order. Text that is not a date
            ' makes CDate throw, and btn_Ajustar_Click catches that.
            _materialRepositorio.AtualizaDatasPromocoes(CDate(txtDataInicioAjuste.Text), CDate(txtDataFimAjuste.Text), RetornarCodigoPromocoesSelecionadas)
            ' The grid is reloaded after the update, so the new dates come from the reload and are
            ' not edited into the existing rows.
            Carrega_Grid_Itens(True, True)
        End If
    End Sub
#End Region

End Class
