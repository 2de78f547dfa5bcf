' Gives this form's navigation bar and buttons their icons from the main form's shared image list.
Partial Class frm_Aviso_Estoque_Minimo
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = My.Forms.frm_Principal.img_Menus
            ' Icons are picked by fixed index, and an index past the list's end throws and goes to
            ' the Catch.
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            btn_Detalhamento.Image = My.Forms.frm_Principal.img_Menus.Images(10)
            btn_Refresh.Image = My.Forms.frm_Principal.img_Menus.Images(83)
        Catch ex As Exception
            ' Appends the failing method's name so the report shows where the error happened.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
