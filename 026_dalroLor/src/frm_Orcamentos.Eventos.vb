Imports System.ComponentModel

''' <summary>
''' Handlers of the quote's code field, header discount, change history and service-order button
''' that had none, as the counter quote (frm_Orcamentos_Balcao) handles the same controls.
''' </summary>
Partial Public Class frm_Orcamentos

    Private Sub btn_Gerar_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Ordem_Servico.Click
        Gerar_Ordem_Servico()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The code typed only searches: a quote of this company is loaded, another code is
            ' refused and the screen starts a new record.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim Orcamento As Object = Busca_Valor_Parametros("SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = ? AND CD_EMPRESA = ?", CLng(txt_Codigo.Text), CLng(Codigo_Empresa))
            If Orcamento IsNot Nothing Then
                Codigo_Pesquisado = CLng(Orcamento)
                Call Localizar()
            Else
                MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                       "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                txt_Codigo.Text = ""
                Call Novo(0)
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            If txt_PrDesconto.Text = txt_DescCampo Then Exit Sub
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
            Formata_Campos()

            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' The percentage is applied over products and services; the value found is then held
            ' to the base the quote settings allow and to the payment method's limits.
            txt_VlDesconto.Text = (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) * (CDbl(txt_PrDesconto.Text) / 100)
            ValidarValorDescontoPermitido(CDec(ed_VlProdutos.Text), CDec(ed_VlServicos.Text))
            Get_Verifica_Percentual_Desconto_FrPagto(False, True, 0)
            Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
