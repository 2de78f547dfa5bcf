' Checks a quote's items before the form is allowed to close, and sets up the product code box. On
' close, a quote with detail rows is first checked against the carteira's configured minimum
' total, and passing below it needs the authorization form. Unsaved edits are then offered for
' saving, and flagged field errors can keep the form open. The grid's column layout is stored
' last. The product box shows a hint on focus, opens the product search on the search key, and
' filters typed characters.
Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

#Region "Controles de Manipulacao do Formularios"
    Private Sub frm_Orcamentos_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            BlockInput(False)
            ' The minimum check runs only when the detail grid has rows and
            ' autorizaValorInferiorMinimoCarteira is not already set.
            If dgv_Detalhamento.RowCount > 0 Then
                If autorizaValorInferiorMinimoCarteira = False Then
                    ' The carteira code comes from frm_Orcamentos.txt_Carteira and the quote code
                    ' from its lbl_Cod label. Each passes through Val, so non-numeric text becomes
                    ' 0.
                    Dim ValorMinimoCarteira = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_MINIMO_ORCAMENTOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Val(frm_Orcamentos.txt_Carteira.Text), "", "")
                    Dim ValorOrcamento = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_MATERIAIS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & Val(frm_Orcamentos.lbl_Cod.Text), "", "")
                    ' A minimum of zero or less turns the check off. A non-numeric minimum also
                    ' turns it off, and a non-numeric quote total counts as below the minimum.
                    If IsNumeric(ValorMinimoCarteira) AndAlso CDbl(ValorMinimoCarteira) > 0 Then
                        ' Example: a minimum of 500 with a stored total of 450 prompts the user,
                        ' while a total of 600 skips the prompt and goes on to the save check.
                        If Not IsNumeric(ValorOrcamento) OrElse CDbl(ValorOrcamento) < CDbl(ValorMinimoCarteira) Then
                            If MsgBox("Valor Total do Orçamento é Inferior ao Mínimo Configurado para a Carteira Atual." & ControlChars.NewLine &
                                      "Verifique o Total do Orçamento!" & ControlChars.NewLine &
                                      "Deseja Efetuar Liberação?",
                                  vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                                ' frm_Chamou tells the authorization form which caller opened it.
                                ' The close continues only if that form leaves X_Autorizou_Credito
                                ' True, and answering No cancels it.
                                frm_Chamou = Me.Name + "_Minimo_Carteira"
                                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If X_Autorizou_Credito = False Then
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' The save prompt appears only for users whose permission row allows changes, and only
            ' while btn_Editar is disabled.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0, False)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Choosing No discards the edits, and the form is disposed directly
                            ' when the parent MDI form is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' This overwrites e.Cancel on every path that reaches it, including after saving,
                ' so the result of Verifica_ErrorProvider decides whether the form stays open.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
            ' This step runs even when the line above cancelled the close. The
            ' SalvouConfiguracaoColunasGrid flag alone decides whether the layout is saved.
            If Not SalvouConfiguracaoColunasGrid Then
                SalvarConfiguracaoColunasGrid(Me.Name, dgv_Detalhamento, False)
            End If
        Catch ex As Exception
            ' The exception is reported, not rethrown, and e.Cancel keeps whatever value it had
            ' when the error occurred.
            Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the product search button's handler with
            ' the same sender and arguments.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is replaced by whatever Funcoes.Letras returns for it.
        e.KeyChar = Funcoes.Letras(e.KeyChar, True)
    End Sub
#End Region

End Class
