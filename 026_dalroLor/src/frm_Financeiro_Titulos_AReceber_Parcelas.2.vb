' Gives the form's navigation bar and toolbar buttons their icons from the main form's shared
' image list, and reports any failure through Trata_Erros.
Partial Public Class frm_Financeiro_Titulos_AReceber_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Rotina para Carregar as imagens do Ribbon"

    Private Sub Carrega_Imagens()
        Try

            ' The navigation bar shares the main form's list, so its items pick icons by index in
            ' that same list.
            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' Each number is a position in img_Menus, so reordering that list changes these icons,
            ' and a missing index such as 135 throws.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_GerarParcelas.Image = frm_Principal.img_Menus.Images(11)

            btn_Custos.Image = frm_Principal.img_Menus.Images(69)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)


        Catch ex As Exception
            ' If one assignment fails, the buttons after it keep no icon, and the message carries
            ' this method's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
