' Assigns icons to the menu bar and its buttons by fixed index from the main form's shared image
' list, and reports any failure through the common error handler.
Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            ' Icons are chosen by position, so reordering the main form's image list changes these
            ' buttons.
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = My.Forms.frm_Principal.img_Menus.Images(20)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Abrir_Programa.Image = My.Forms.frm_Principal.img_Menus.Images(145)
        Catch ex As Exception
            ' Reflection adds this method's name to the message.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
