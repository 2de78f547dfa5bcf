' Event handlers for the simplified requisition form, covering the issue and delivery dates,
' branch, client, requester, notes, seller, status and product fields. Focus events call ComFocus
' and SemFocus, key presses are filtered, and pressing the Cd_Campo_Pesq key opens the same lookup
' form as the field's button. Shared variables such as frm_Nome and frm_Chamou are set before a
' lookup or detail form is opened. Several actions first save an unsaved record through Gravar(0)
' and continue only once lbl_Cod holds a numeric code. Seller and status codes are checked against
' the database through ADODB recordsets on CnBanco.
Imports ADODB

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty date only shows the required-field icon and does not cancel, so focus may still
    ''' leave. Whitespace-only text matches neither branch and passes unchecked. Any other text goes
    ''' to Format_Data, and a False result cancels validation so focus stays in the box.
    ''' </summary>
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEmissao.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ' The error text carries the handler's name from reflection, so the log shows which
            ' event failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.GotFocus
        Try
            ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.LostFocus
        Try
            SemFocus(Me, txt_DtEntrega, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        ' The typed character's code goes through Numeros, and the result replaces the character
        ' before the text box receives it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same rules as the issue date: empty shows an icon without cancelling, and only a
    ''' Format_Data failure keeps focus here.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            If txt_DtEntrega.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "A Data de Entrega é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's bare name so the shared branch lookup knows which
            ' form called it.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_Simplificada_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The unsaved-changes prompt and the final error check only run when the permission
            ' record allows editing.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' btn_Editar is disabled while the record is being edited, so that state is the
                ' one treated as unsaved.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        ' Cancel keeps the form open and returns before e.Cancel is reassigned
                        ' below.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This replaces any earlier e.Cancel value, so closing is blocked whenever
                ' Verifica_ErrorProvider reports errors still shown on this form. It runs after
                ' both Yes and No, and also when no edit is in progress.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Cd_Campo_Pesq is the shared lookup key, so pressing it in the field behaves the same
            ' as clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The client field opens the lookup behind btn_Fornecedor_Click.
                btn_Fornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Requisitante_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Requisitante.GotFocus
        ComFocus(Me, txt_Requisitante, "Nome do Requisitante.", 0)
    End Sub

    Private Sub txt_Requisitante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Requisitante.KeyPress
        ' Letras filters the character with False as its second argument, while the product field
        ' passes True.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Requisitante_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Requisitante.LostFocus
        SemFocus(Me, txt_Requisitante, 1)
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' SuppressKeyPress stops Enter from reaching the notes box, so no line break is added
            ' and Enter acts as a save shortcut.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                ' A non-numeric lbl_Cod means the record has no code yet, so it is saved first. If
                ' the code is still not numeric after Gravar, the handler stops.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub btn_Detalhamento_Contabilizacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Contabilizacao.Click
        Try
            ' Uses the same save-first rule as Enter in the notes field, so the accounting detail
            ' form is never opened for a record without a code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' This prompt has no DefaultButton flag, so Yes is the default, unlike the
                    ' notes-field prompt.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            ' Runs whether or not the user chose to save an existing record in edit mode.
            Centra_Detalhamento(frm_Requisicao_Contabilizacao, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            Dim CmdSql As String
            Dim RsTb As ADODB.Recordset

            ' Nothing is checked while the box shows the shared txt_DescCampo text.
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status bar repaint its wait message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                RsTb = New ADODB.Recordset
                With RsTb
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real number of rows, which
                    ' the zero test below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Only entities flagged X_VENDEDOR = 1 match. Get_Filtro_Entidade_Filial appends a
                ' further condition built from this form. For example, typing 15 looks up entity
                ' 15 only when it is marked as a seller.
                CmdSql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTb, CmdSql)
                CmdSql = String.Empty
                With RsTb
                    ' An unknown seller code shows an icon and cancels validation, so focus stays
                    ' until the code is corrected or cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        ' An empty message removes any earlier error icon from the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' The recordset is closed inside the With block and then released, so a new one is
                ' created on each validation.
                RsTb = Nothing
            Else
                ' Non-numeric input, including an empty box, clears the seller name and the icon
                ' without a lookup or cancel.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix sets this caller apart from the branch lookup, which sets
            ' frm_Nome to the bare form name. The shared entity search can then tell which field
            ' to fill.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is only shown for a record that already has a numeric code.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Finaliza_Requisicao()
    End Sub

    Private Sub btn_Cancela_Requisicao_Click(sender As Object, e As EventArgs) Handles btn_Cancela_Requisicao.Click
        Cancela_Requisicao()
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        ' The last ComFocus argument is 1 here, where the other fields in this file pass 0.
        ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the seller check, this handler never sets e.Cancel and has no txt_DescCampo skip. An
    ''' unknown status shows an icon, but focus can still leave.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            Dim CmdSql As String
            Dim RsTb As ADODB.Recordset

            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                RsTb = New ADODB.Recordset
                With RsTb
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' The status is matched by code alone, with no branch filter.
                CmdSql = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTb, CmdSql)
                CmdSql = String.Empty
                With RsTb
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsTb = Nothing
            Else
                ' Non-numeric or empty input clears the status description and any icon.
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Orcamento_Click(sender As Object, e As EventArgs) Handles btn_Orcamento.Click
        Gera_Orcamento_Dav()
    End Sub

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' frm_Chamou, not frm_Nome, records the caller for the cost breakdown form, and the form
        ' opens only when lbl_Cod holds a numeric code.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
        End If
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Passes True to Letras, while the requester field passes False.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The lookup key opens the product search through btn_Produto_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
