' Prepares the item form for a new item. It may first offer to save the item being edited, then
' resets the fields and buttons. The previous item's salesperson is put back and checked again
' through its Validating handler.
Imports System.ComponentModel

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            ' Comando 0 is the user's own request. It does nothing while btn_Novo is disabled. An
            ' item under edit (btn_Editar disabled) may be saved first. Other values skip these
            ' checks.
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            Codigo_Item_Pesquisado = 0
            ' Comando 2 also closes TbNotaFaturamentoItens when its State is 1.
            If Comando = 2 Then
                If TbNotaFaturamentoItens.State = 1 Then TbNotaFaturamentoItens.Close()
            End If
            ' The salesperson is read before the form is reset below, so it can be put back for
            ' the next item.
            Dim Cd_Vendedor As String = txt_Vendedor.Text
            Dim Ds_Vendedor As String = lbl_Vendedor.Text

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            ' The handler is called directly, so any Cancel it sets on this argument is ignored.
            Dim C0 As New CancelEventArgs

            If IsNumeric(Cd_Vendedor) Then
                txt_Vendedor.Text = Cd_Vendedor
                txt_Vendedor_Validating(Me, C0)
            End If

            ' Cleared so that the comparison with txt_DescCampo in VlUnitarioValidating does not
            ' see a value left from the previous item.
            txt_DescCampo = ""
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
