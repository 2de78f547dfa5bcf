' Clears the titles grid on this form by removing its rows one at a time.
Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Rotinas"
    Private Sub Limpar_Grids()
        For intRow As Integer = 0 To dgv_Titulos.RowCount - 1
            ' Removing index 0 each pass avoids shifting indexes, and the loop bound is read once
            ' before any row is removed.
            dgv_Titulos.Rows.RemoveAt(0)
        Next

    End Sub

#End Region

End Class
