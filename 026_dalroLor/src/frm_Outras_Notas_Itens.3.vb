' Gives this form's toolbar the same icons as the main window by taking its buttons' images from
' image lists held by frm_Principal, and reports any failure through Trata_Erros.
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports System.Math
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoApiPE

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try

            ' The menu bar shares the main window's image list rather than keeping its own copy of
            ' the icons.
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Each button takes a fixed index into img_Menus, and the indexes skip some positions.
            ' An index past the end of the list throws, which jumps to the Catch and leaves the
            ' later buttons without images.
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Dados_Importacao.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            ' This icon comes from a separate list, img_Registro_Bloqueado, instead of img_Menus.
            btn_Registro_Bloqueado_Edicao.Image = frm_Principal.img_Registro_Bloqueado.Images.Item(0)
            btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)

        Catch ex As Exception
            ' The method name is read through reflection, so the message names Carrega_Imagens
            ' without the name being typed in.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
