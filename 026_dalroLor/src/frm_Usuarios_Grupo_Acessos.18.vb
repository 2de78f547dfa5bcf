' Removes the selected warehouse from the current user group's access list when its delete cell is
' clicked, after the user confirms.
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    Private Sub grdAlmoxarifado_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAlmoxarifado.CellContentClick
        If grdAlmoxarifado.Columns(e.ColumnIndex).Name = "X_EXCLUIR_ALMOXARIFADO" Then
            ' Any answer other than No goes ahead, and the prompt names the current row's
            ' warehouse.
            If (MsgBox("CONFIRMA REMOVER ACESSO AO ALMOXARIFADO " & grdAlmoxarifado.CurrentRow.Cells("DescricaoAlmoxarifado").Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) <> vbNo) Then

                Dim almoxarifadoGrupo As New Mivorio.Empresarial.BD.Tabelas.AcessosGrupoAlmoxarifado

                almoxarifadoGrupo.CodigoAlmoxarifado = CInt(grdAlmoxarifado.CurrentRow.Cells("CodigoAlmoxarifado").Value)
                ' The group code is read from the group form's label, so that label must hold a
                ' number or CInt throws.
                almoxarifadoGrupo.CodigoGrupo = CInt(My.Forms.frm_Usuarios_Grupo.lbl_Cod.Text)
                almoxarifadoGrupo.DescricaoAlmoxarifado = CStr(grdAlmoxarifado.CurrentRow.Cells("DescricaoAlmoxarifado").Value)

                _buscaAlmoxarifadoServico.DeletarAlmoxarifadoAcessoGrupo(almoxarifadoGrupo)


                ' Reloading the grid drops the removed warehouse from view.
                Me.CarregarGridAlmoxarifado()
            End If
        End If
    End Sub

End Class
