' Pressing Enter in the search grid calls Selecionar(True); other keys are ignored, and any
' exception is passed to Trata_Erros.
Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits Form

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Selecionar(True)
            End If
        Catch ex As Exception
            ' Reflection adds this handler's name, so the message shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
