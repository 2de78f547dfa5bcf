' Assigns icons from the main form's shared img_Menus image list to this form's menu bar and
' buttons, sending any failure to Trata_Erros.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports dalroLor.frm_Principal
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD.Repositorios

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try

            ' Each index below must exist in img_Menus, or the lookup throws.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)

        Catch ex As Exception

            ' The error text appends this method's name, and images assigned before the failure
            ' stay set.
            Call Trata_Erros(ex.Message & vbCrLf & _
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
            Me.Name, Nothing)
        End Try
    End Sub
End Class
