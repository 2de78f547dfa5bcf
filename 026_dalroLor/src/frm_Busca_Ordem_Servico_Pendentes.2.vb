' Gives the form's navigation bar and buttons their images by picking them, by position, from the
' main form's shared image list, and reports any failure through the common error handler.
Imports Mivorio.Tools
Imports SummaryDataGrid
Imports dalroLor.ModuloFinanceiro

Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        ' A position past the end of the list throws here, which skips every assignment after it
        ' and leaves those buttons without images.
        Try
            ' The navigation bar gets the same list the buttons draw from.
            Nav_Bar.ImageList = frm_Principal.img_Menus
            'Menu
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(78)
            'Manutenção de Ordem Serviço
            btn_Finalizar.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Atualiza_Status.Image = frm_Principal.img_Menus.Images.Item(25)
            btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(83)
            btn_Gerar_Nota_Fiscal.Image = frm_Principal.img_Menus.Images.Item(21)
            btn_Voltar_Status.Image = frm_Principal.img_Menus.Images.Item(101)
            btn_Autorizar_Orcamento.Image = frm_Principal.img_Menus.Images.Item(79)
            btn_Verificar_Desconto.Image = frm_Principal.img_Menus.Images.Item(134)
            btn_Filtro_Orcamento_Pendente.Image = frm_Principal.img_Menus.Images.Item(144)
        Catch ex As Exception
            ' The message joins the exception text with this method's name, and the form's name is
            ' passed as its source.
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
