' Copies images from the main form's shared menu image list onto this form's navigation bar and
' buttons, and passes any failure to the common error handler.
Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

#Region "FUNÇÕES AUXILIARES"

    Private Sub Carrega_Imagens()

        Try

            ' The bar gets the whole image list rather than single images.
            Me.nav_Bar.ImageList = frm_Principal.img_Menus

            ' Images are taken by fixed index, so a shorter list throws here and later buttons
            ' keep their old images.
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)  'Pesquisar
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)  'Ajuda
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)  'Imprimir
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)  'Saber mais...
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)  'Sair

            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23) 'Limpar
            Me.btn_Faturar.Image = frm_Principal.img_Menus.Images(20)  'Faturar
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58) 'AMARELO 'Selecionar todos
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)  'Deselecionar nenhum
            Me.btn_MostraGerarOrdem.Image = frm_Principal.img_Menus.Images(39)  'Mostrar opção de gerar Ordem de Serviço

        Catch ex As Exception

            ' The current method's name, found by reflection, is appended to the message.
            Call Trata_Erros(ex.Message & vbNewLine &
                                          "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                          Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
