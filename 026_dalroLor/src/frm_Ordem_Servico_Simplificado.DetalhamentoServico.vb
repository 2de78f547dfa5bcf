Partial Public Class frm_Ordem_Servico_Simplificado

    ''' <summary>
    ''' Opens the order's services (frm_Ordem_Servico_Servicos) as the products detail opens
    ''' frm_Ordem_Servico_Produtos: a new order is saved first (and the screen is not opened if it gets
    ''' no code), pending edits are offered for saving, and the order is reloaded afterwards so its
    ''' service total shows.
    ''' </summary>
    Private Sub btn_Detalhamento_Servico_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Servico.Click
        Try
            If Set_Registro_Bloqueado(True, 1, TbOrdem_Servico, Me) Then Exit Sub

            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ElseIf ed_Status.Text <> "7" AndAlso TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
            End If

            frm_Chamou = Name
            FormularioDeOrigem = Me
            frm_Ordem_Servico_Servicos.MoedaCliente = MoedaCliente

            Centra_Detalhamento(frm_Ordem_Servico_Servicos, 1)

            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
