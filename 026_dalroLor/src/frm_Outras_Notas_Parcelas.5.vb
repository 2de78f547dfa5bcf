' Handles the buttons and the two text boxes of the installment form, for the installment value
' and the due date. The Help, Info and Exit buttons act by sending keystrokes, so the form's key
' handling does the work. Each text box pairs ComFocus on entry with SemFocus on exit. Validating
' checks the typed value and date. Pressing Enter in the date box asks for confirmation and then
' calls Gravar.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Botões"

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            ' In SendKeys syntax a leading "+" means Shift, so this sends Shift plus the key that
            ' Busca_Descricao_Tecla returns for Cd_Ajuda.
            SendKeys.Send("+" & Busca_Descricao_Tecla(Cd_Ajuda) & "")

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            ' Uses the same Shift-key method as Help, with the key looked up for Cd_InfoTab.
            SendKeys.Send("+" & Busca_Descricao_Tecla(Cd_InfoTab) & "")

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            ' The form closes through whatever handles the Shift key for Cd_Sair, not through a
            ' direct Close call.
            SendKeys.Send("+" & Busca_Descricao_Tecla(Cd_Sair) & "")

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Text Box"

#Region "Valor"

    Private Sub txt_VlParcela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela.GotFocus

        Try

            ComFocus(Me, txt_VlParcela, "Entre com o valor da parcela.", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_VlParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcela.KeyPress

        ' NumerosD gets the typed character code and the text already in the active control, which
        ' is this box while typing, and its result replaces the key pressed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlParcela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela.LostFocus

        Try

            SemFocus(Me, txt_VlParcela, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_VlParcela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela.Validating

        Try

            ' When the box still holds txt_DescCampo, validation is skipped entirely.
            If txt_VlParcela.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

            ' Text is converted to a number implicitly, and any conversion failure goes to the
            ' Catch. The error is only cleared here and never set.
            If txt_VlParcela.Text > 0 Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_VlParcela, "")

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Data"

    Private Sub txt_DtVencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.GotFocus
        ComFocus(Me, txt_DtVencimento, "Informe a data do vencimento", 0)
    End Sub

    Private Sub txt_DtVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus
        SemFocus(Me, txt_DtVencimento, 1)
    End Sub

    Private Sub txt_DtVencimento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DtVencimento.KeyDown

        If e.KeyCode = Keys.Enter Then

            ' Blank text skips the date check and goes straight to the prompt. Text that fails
            ' Format_Data stops the save.
            If Trim(txt_DtVencimento.Text) <> "" Then If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then Exit Sub

            ' DefaultButton2 makes "No" the default, so a second Enter does not save by accident.
            If MsgBox("Deseja gravar este registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

        End If

    End Sub

    Private Sub txt_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating

        Try

            ' An empty date shows the error but does not cancel, so focus may still leave the box.
            If txt_DtVencimento.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Você deve informar uma data para o vencimento.") : Exit Sub
            ' A date that fails Format_Data cancels validation, which keeps focus in the box.
            If Trim(txt_DtVencimento.Text) <> "" Then If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then e.Cancel = True : Exit Sub
            ' Only reached after the checks above. The text is converted implicitly to a Date for
            ' the picker.
            dtp_Vencimento.Value = txt_DtVencimento.Text

        Catch ex As Exception
            Trata_Erros(ex.Message & "|" & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

#End Region

#End Region

End Class
