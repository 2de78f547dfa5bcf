' Gives this form's navigation bar and buttons their icons from the main form's shared menu image
' list.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD

Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        Try
            ' The navigation bar shares the main form's image list, so its item image indexes
            ' refer to that list.
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            ' Icons are chosen by fixed index, so an index beyond the list's count throws and the
            ' buttons after it keep no image.
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

        Catch ex As Exception
            ' The error text includes the current method's name to show where the failure
            ' happened.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
