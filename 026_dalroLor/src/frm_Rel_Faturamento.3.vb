' Assigns the menu bar's image list and each toolbar button's icon from the main form's shared
' img_Menus list, sending any failure to Trata_Erros.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        Try

            '*** Botão do Menu da Tela

            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            ' Icons are picked by fixed position in img_Menus, so an index past the end of the
            ' list throws and is handled in the Catch.
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = My.Forms.frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            btn_Abrir_Programa.Image = My.Forms.frm_Principal.img_Menus.Images(145)


        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
