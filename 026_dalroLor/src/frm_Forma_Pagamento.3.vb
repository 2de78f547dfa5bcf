' Gives the form's toolbar buttons their icons, taken by fixed index from the main form's shared
' image list, and passes any error to Trata_Erros.
Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

#Region "Carrega Imagens"
    Private Sub Carrega_Imagens()
        Try
            ' Icons are picked by position, so reordering img_Menus changes which picture each
            ' button shows.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            ' The indices jump to 31 and 96, so img_Menus needs at least 97 images; otherwise this
            ' throws and the remaining buttons get no icon.
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            ' Buttons set before the failure keep their icons. The message is the exception text,
            ' a CR LF, and this method's name.
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
