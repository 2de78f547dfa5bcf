' Sets the toolbar and button icons from the main form's shared menu image list, picking each
' image by a fixed index, and sends any failure to the common error handler instead of letting it
' escape.
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            ' Giving bar_Menu the same image list makes it the bar's image source, but each button
            ' below still gets its Image set directly.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            ' The indexes are fixed positions in img_Menus. If an index is beyond the list's count
            ' (for example 133), Images throws, the catch runs, and the buttons after that line
            ' keep no icon.
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            Me.btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            Me.btn_Pedidos.Image = frm_Principal.img_Menus.Images(116)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Atualiza_Status.Image = frm_Principal.img_Menus.Images(25)
            Me.btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_CancelaNF.Image = frm_Principal.img_Menus.Images(22)
            Me.btn_Voltar_Status.Image = frm_Principal.img_Menus.Images(101)
            Me.btn_Consulta_Estoque.Image = frm_Principal.img_Menus.Images(133)
            Me.btn_Historico.Image = frm_Principal.img_Menus.Images(15)
            Me.btn_Gerar_Ordem_Servico.Image = frm_Principal.img_Menus.Images(115)
        Catch ex As Exception
            ' The message adds the method's own name, found by reflection, to the exception text,
            ' and the form's Name is passed as the source.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
