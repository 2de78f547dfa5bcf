' Assigns icons from the main form's shared image list to this form's menu bar and buttons, and
' reports any failure to Trata_Erros.
Imports Mivorio.Empresarial.Entities
Partial Public Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Carrega Imagens"

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by fixed position, so reordering or shrinking img_Menus changes or
            ' breaks them; index 145 needs at least 146 images.
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)
        Catch ex As Exception
            ' Adds the running method's name to the message so the report shows where the error
            ' happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
End Class
