' Checks the final remittance date when that field is validated: it reports through the main
' form's ErrorProvider when the date is earlier than the initial date, and copies the initial date
' into a blank final field.
Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Private Sub txt_DtRemessa_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtRemessa_Final.Validating
        Try
            If Trim(txt_DtRemessa_Final.Text) <> "" Then
                If Not Format_Data(txt_DtRemessa_Final, txt_DtRemessa_Final.Text) Then
                    ' When Format_Data returns False, cancelling keeps focus in the field.
                    e.Cancel = True
                Else
                    ' An invalid initial date makes CDate throw, which the Catch reports. Example:
                    ' a final date of 01/03 against 05/03 takes the error branch.
                    If CDate(txt_DtRemessa_Final.Text) < CDate(txt_DtRemessa_Inicial.Text) Then
                        ' e.Cancel stays False here, so focus can still leave.
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           txt_DtRemessa_Final,
                                           "A Data de Remessa Final deve ser Maior que a Data de Remessa Inicial.",
                                           ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRemessa_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRemessa_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                If Not IsDate(txt_DtRemessa_Final.Text) Then
                    ' Blank text is never a date, so any empty final field takes the initial text
                    ' unchecked.
                    txt_DtRemessa_Final.Text = txt_DtRemessa_Inicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
        End Try
    End Sub

End Class
