' Loads icons from the main form's shared image list onto this order search form's navigation bar
' and buttons, and declares an event that passes a code and description.
Imports System.Reflection

Partial Public Class frm_PesqPedidos
    Inherits System.Windows.Forms.Form

    Public Delegate Sub eventPedidoEventHandler(ByVal cod As String, ByVal desc As String)
    Public Event eventPedido As eventPedidoEventHandler

    Private Sub Carrega_Imagens()
        Try

            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' Fixed indexes depend on the image order in frm_Principal.img_Menus; an index beyond
            ' its count throws into the Catch.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images.Item(11)

            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch ex As Exception
            ' The error is reported with the method name rather than rethrown, so the form keeps
            ' working without icons.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
