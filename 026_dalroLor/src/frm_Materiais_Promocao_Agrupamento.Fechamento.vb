Partial Public Class frm_Materiais_Promocao_Agrupamento
    Inherits System.Windows.Forms.Form

    Private Sub frm_Materiais_Promocao_Agrupamento_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is an open ADODB recordset; closing a closed one raises an error.
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Procedures.Libera_Form(Me)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
