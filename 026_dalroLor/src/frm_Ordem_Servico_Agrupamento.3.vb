' Loads the form's icons from the main form's shared image list and sends any failure to the
' common error handler.
Imports Mivorio.Extensoes
Imports Mivorio.Comum.Texto
Imports Mivorio.Comum.Excecoes
Imports Mivorio.Comum.Negocios
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()
        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            ' Each button takes a fixed position in the shared list, so reordering that list
            ' changes these icons; an index past its end throws and lands in the Catch.
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As System.Exception
            ' The current method's name is appended so the report shows where the error happened.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
