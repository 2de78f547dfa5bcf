Imports System.ComponentModel

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario.Validating
        VlUnitarioValidating()
    End Sub

    ''' <summary>
    ''' After a new unit price: the foreign-currency price follows it at the invoice's exchange rate
    ''' (the reverse of txt_VlUnitario_Moeda_Validating), a positive price clears the field's error,
    ''' the item total is recalculated and the minimum sale price checked.
    ''' </summary>
    Private Sub VlUnitarioValidating()
        Try
            If txt_VlUnitario.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlUnitario_Moeda.Text) AndAlso CDbl(txt_VlUnitario_Moeda.Text) > 0 _
               AndAlso IsNumeric(frm_Notas_Faturamento.txt_VlCotacao.Text) AndAlso CDbl(frm_Notas_Faturamento.txt_VlCotacao.Text) > 0 Then
                txt_VlUnitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / CDbl(frm_Notas_Faturamento.txt_VlCotacao.Text)
            End If

            Call Formata_Campos()

            X_Autorizou_Credito = False
            If IsNumeric(txt_VlUnitario.Text) AndAlso CDbl(txt_VlUnitario.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
                CalculaValorTotalItemValorMetragem()
            End If

            Call Get_Valor_Minimo_Venda()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The discount percent may not pass the limit of the product's brand (TBL_MATERIAIS_MARCA):
    ''' PR_MAXIMO_DESCONTO_AVISTA for a cash payment method (CD_TIPO_PAGAMENTO 0), else
    ''' PR_MAXIMO_DESCONTO_APRAZO. A limit of zero sets none. Beyond it the discount needs an
    ''' authorization (frm_Autoriza_Credito); without one it is cleared and False returned.
    ''' </summary>
    Private Function Valida_PrDescontoMarca() As Boolean
        Try
            If Not IsNumeric(txt_Produto.Text) OrElse Not IsNumeric(txt_PrDesconto.Text) OrElse CDbl(txt_PrDesconto.Text) <= 0 Then Return True

            Dim Cd_Marca As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MARCA", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text), "", "")
            If Not IsNumeric(Cd_Marca) Then Return True

            Dim X_APrazo As Boolean = False
            If IsNumeric(frm_Notas_Faturamento.txt_FrPagto.Text) Then
                X_APrazo = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & CLng(frm_Notas_Faturamento.txt_FrPagto.Text), "", "")) > 0
            End If

            Dim Pr_Maximo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, If(X_APrazo, "PR_MAXIMO_DESCONTO_APRAZO", "PR_MAXIMO_DESCONTO_AVISTA"), "TBL_MATERIAIS_MARCA", "CD_MARCA = " & CLng(Cd_Marca), "", "")
            If Not IsNumeric(Pr_Maximo) OrElse CDbl(Pr_Maximo) <= 0 Then Return True

            If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo) Then
                MsgBox("O Percentual de Desconto Informado não Autorizado para a Marca do Produto." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Pr_Maximo, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If Not X_Autorizou_Credito Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Formata_Campos()
                    Return False
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
        Return True
    End Function

End Class
