' Handles input for four numeric text boxes on the import pre-calculation form: credit transfer
' value, ICMS debit percentage, ICMS debit value and third-party services value. Each box follows
' the same event sequence. GotFocus passes a field description to Procedures.ComFocus. KeyPress
' swaps every typed character for the one Funcoes.NumerosD returns. LostFocus hands the box to
' Procedures.SemFocus. Validating then runs the shared Formata_Campos routine and sends any
' exception to Procedures.Trata_Erros.
Imports System.ComponentModel

Imports dalroLor.metodos

Partial Public Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlCredito_Transferencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCredito_Transferencia.KeyPress

        ' NumerosD gets the key code and the focused control's current text, so its answer can
        ' depend on what was already typed; the character it returns replaces the one typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub


    Private Sub txt_VlCredito_Transferencia_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCredito_Transferencia.LostFocus

        ' The mode argument 1 is passed by every LostFocus handler here, while ComFocus always
        ' receives 0.
        Procedures.SemFocus(Me, txt_VlCredito_Transferencia, 1)

    End Sub


    Private Sub txt_VlCredito_Transferencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCredito_Transferencia.Validating

        Try


            ' If the text still equals the shared Variaveis.txt_DescCampo value, the box is left
            ' as it is and no reformatting is done.
            If txt_VlCredito_Transferencia.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            Else

                ' Formata_Campos takes no argument, so every field reformats through the same
                ' routine whichever box triggered it.
                Formata_Campos()

            End If


        Catch ex As Exception

            ' GetCurrentMethod.Name evaluates to this handler's own name,
            ' "txt_VlCredito_Transferencia_Validating", so the error text shows which event
            ' failed. e.Cancel is never set, so focus still moves on after an error.
            Procedures.Trata_Erros(ex.Message & ControlChars.CrLf &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_PrICMS_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_PrICMS_Debito.GotFocus

        ' The description string goes to ComFocus together with the box that just received focus.
        Procedures.ComFocus(Me, txt_PrICMS_Debito, "Percentual ICMS Débito.", 0)

    End Sub

    Private Sub txt_PrICMS_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrICMS_Debito.KeyPress

        ' Same key filtering as the credit transfer box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub


    Private Sub txt_PrICMS_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_PrICMS_Debito.LostFocus

        ' Same LostFocus handling as the other boxes.
        Procedures.SemFocus(Me, txt_PrICMS_Debito, 1)

    End Sub


    Private Sub txt_PrICMS_Debito_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrICMS_Debito.Validating

        Try


            ' Same skip rule as the credit transfer box: unchanged shared text means no
            ' formatting.
            If txt_PrICMS_Debito.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            Else

                Formata_Campos()

            End If


        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & ControlChars.CrLf &
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlICMS_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Debito.GotFocus

        ' Passes the ICMS debit value description.
        Procedures.ComFocus(Me, txt_VlICMS_Debito, "Valor ICMS Débito.", 0)

    End Sub

    Private Sub txt_VlICMS_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlICMS_Debito.KeyPress

        ' Same key filter, applied to the ICMS debit value.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub


    Private Sub txt_VlICMS_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Debito.LostFocus

        Procedures.SemFocus(Me, txt_VlICMS_Debito, 1)

    End Sub


    Private Sub txt_VlICMS_Debito_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlICMS_Debito.Validating

        Try


            ' Same skip-or-format check.
            If txt_VlICMS_Debito.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            Else

                Formata_Campos()

            End If


        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & ControlChars.CrLf &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlServicos_Terceiros_GotFocus(sender As Object, e As EventArgs) Handles txt_VlServicos_Terceiros.GotFocus

        ' Passes the third-party services description.
        Procedures.ComFocus(Me, txt_VlServicos_Terceiros, "Valor de Serviços de Terceiros.", 0)

    End Sub

    Private Sub txt_VlServicos_Terceiros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlServicos_Terceiros.KeyPress

        ' Same key filter.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))

    End Sub


    Private Sub txt_VlServicos_Terceiros_LostFocus(sender As Object, e As EventArgs) Handles txt_VlServicos_Terceiros.LostFocus

        Procedures.SemFocus(Me, txt_VlServicos_Terceiros, 1)

    End Sub


    Private Sub txt_VlServicos_Terceiros_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlServicos_Terceiros.Validating

        Try


            ' Same skip-or-format check as the other three boxes.
            If txt_VlServicos_Terceiros.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            Else

                Formata_Campos()

            End If


        Catch ex As Exception

            ' Here the reported event name is "txt_VlServicos_Terceiros_Validating", and the form
            ' name is passed with Nothing as the third argument.
            Procedures.Trata_Erros(ex.Message & ControlChars.CrLf &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
