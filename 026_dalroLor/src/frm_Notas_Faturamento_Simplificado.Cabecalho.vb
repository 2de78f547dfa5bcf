''' <summary>
''' Enter on a header field: the focus moves on, and when it leaves the header for the items or
''' their grid the field was the header's last one, so the header is saved (as the item fields do
''' with ValidarUltimoCampoDetalhamentoItem and GravarItens).
''' </summary>
Partial Public Class frm_Notas_Faturamento_Simplificado

    Private Function ValidarUltimoCampoCabecalho(ByVal sender As Object) As Boolean
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        Dim Ativo As Control = Me.ActiveControl
        Do While TypeOf Ativo Is ContainerControl AndAlso CType(Ativo, ContainerControl).ActiveControl IsNot Nothing
            Ativo = CType(Ativo, ContainerControl).ActiveControl
        Loop
        Return Ativo IsNot Nothing AndAlso (pnlItens.Contains(Ativo) OrElse pnGrid.Contains(Ativo))
    End Function

    ''' <summary>Saves a new header; an existing one is saved on confirmation when the user may change it.</summary>
    Private Sub GravarCabecalhoEnter(ByVal e As KeyEventArgs)
        e.Handled = True
        If Not IsNumeric(lbl_Cod.Text) Then
            Gravar(0, False)
        ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0, False)
            End If
        End If
    End Sub

End Class
