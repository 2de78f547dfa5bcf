' Gives the navigation bar and toolbar buttons their icons from the main form's shared menu image
' list, and sends any exception to Trata_Erros with this routine's name.
Partial Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form


#Region " Rotinas de Tratamento do Formulario "

    Private Sub Carrega_Imagens()

        Try

            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' Images are picked by fixed position in img_Menus; an index past the list's end
            ' throws, and the Catch below reports it.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Gerar.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region


End Class
