' Checks a product line's discount percentage against the current user's limit, letting a
' special-condition discount bypass that limit and offering an authorization dialog when it is
' exceeded. The result is shown only through the main form's ErrorProvider icon on txt_PrDesconto.
' Verifica_Desconto reports whether the calling service order already carries a discount.
Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    Public Sub Validar_Desconto_Maximo_Saidas_Usuario()
        Get_lbl_Desconto_Condicao_Especial()
        If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then
            ' An empty label means no special discount applies, so the user limit is checked
            ' instead.
            If Trim(lbl_Desconto_especial.Text) = "" Then
            ElseIf CDbl(lbl_Desconto_especial.Text) > 0 And
                    CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text) Then
                ' Example: special 15 and requested 10 skips the user limit.
                Exit Sub
            End If
        End If
        ' A limit of zero disables the check.
        If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then
            If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbCrLf & vbCrLf & "DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    frm_Chamou = Me.Name & "_Desconto_Maximo"
                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    If X_Autorizou_Credito = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                    ' An empty message clears the error icon.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Declining leaves the warning icon but does not block the entry.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        End If
    End Sub

    Private Function Verifica_Desconto() As Boolean
        Try
            ' frm_Ordem_Servico is read only when it called this form.
            If frm_Chamou_Item = "frm_Ordem_Servico" Then
                If CDbl(frm_Ordem_Servico.txt_VlDesconto.Text) > 0 Then
                    Return True
                End If
            End If
            Return False
        Catch ex As Exception
            ' A non-numeric discount ends here and returns False.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
        Return False
    End Function

End Class
