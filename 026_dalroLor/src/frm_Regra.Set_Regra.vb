Partial Public Class frm_Regra

    ''' <summary>
    ''' Põe na fórmula, onde está o cursor, o campo do item de menu clicado: o nome do item a partir
    ''' da posição Inicio_Campo (depois do prefixo do grupo, como "MARKUP_" em MARKUP_VL_VENDA), com "@"
    ''' na frente, como as regras guardam os campos (por exemplo "@VL_VENDA").
    ''' </summary>
    Private Sub Set_Regra(ByVal sender As Object, ByVal Inicio_Campo As Integer)
        Try
            txt_Formula.SelectedText = "@" & Mid(sender.Name, Inicio_Campo)
            txt_Formula.Focus()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub

End Class
