' Handles the rule form's cancel button by closing the form without further action.
Imports System.Data.SqlClient

Partial Public Class frm_Regra
    Inherits Form


    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Me.Close()
    End Sub

End Class
