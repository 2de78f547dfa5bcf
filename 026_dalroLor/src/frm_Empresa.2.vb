' Sets this form's toolbar icons from the image list on the default frm_Principal instance,
' picking each button's image by a fixed position and passing any failure to Trata_Erros.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.EM
Imports Mivorio.Empresarial.BD.View_Model
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Empresa
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            ' The toolbar gets the same shared list, so icons stay consistent with the main form's
            ' menus.
            Me.bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            Me.btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = My.Forms.frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            Me.btn_Detalhamento.Image = My.Forms.frm_Principal.img_Menus.Images(10)
            ' Positions 60 and 96 must exist in img_Menus; a missing one throws, and buttons after
            ' it keep no image.
            Me.btn_Importar_Doc.Image = My.Forms.frm_Principal.img_Menus.Images(60)
            Me.btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            ' Reports the message with this method's name and the form name, so the form still
            ' opens with whatever icons were already set.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub

End Class
