' Deletes an item from the invoice open in the items form, then brings the invoice's totals,
' retentions, tax figures and automatic payment schedule back in line with the items that remain.
' Excluir removes the item's rows and its dependent rows, resets apportioned header values through
' Zerar_Valores_Rateio, drops advance payments and reloads the items. It then recalculates totals
' and calls GerarPagamentoAutomaticamente, which rebuilds the invoice's payments. Each method
' reports errors through Trata_Erros instead of raising them.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.ImportacaoXml
Imports Mivorio.Empresarial.Negocios.ReformaTributaria

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

#Region "Botão Excluir do Item[Ação: Acionar - Eventos: Clique"
    Private Sub Excluir()
        Try

            ' Returns early while the delete button is disabled, so the action follows the
            ' button's state even when reached some other way.
            If btn_Excluir.Enabled = False Then Exit Sub
            'Verifica se e necessário a exclusão de algum cadastro
            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item de Saída : " & lbl_Produto.Text & "?", MsgBoxStyle.Question +
                          MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                Loading_Inicia(False)

                Dim lancamento As Integer = CInt(ed_Lancamento.Text)
                Dim item As Integer = CInt(ed_Item.Text)

                ' Dependent rows (serial numbers, commissions, export data) go before the item
                ' row. The commissions table matches the item on CD_ITEM_VENDA, not CD_ITEM_NF.
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", $"CD_LANCAMENTO = {lancamento} AND CD_ITEM_NF = {item}")
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", $"CD_LANCAMENTO = {lancamento} AND CD_ITEM_VENDA = {item}")
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", $"CD_LANCAMENTO = {lancamento} AND CD_ITEM_NF = {item}")
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS", $"(CD_LANCAMENTO = {lancamento}) AND (CD_ITEM = {item})")
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", $"(CD_LANCAMENTO = '{lancamento}') AND (CD_ITEM = {item})")

                ' False skips the confirmation prompt, so the header's freight, insurance, other
                ' and discount values are zeroed without asking.
                Call Zerar_Valores_Rateio(False)

                Call ExcluirPagamentosAntecipados()

                ' Moves the current-row position back one, because one row fewer remains before
                ' the items are reloaded.
                Linha_Atual -= 1

                Call Atualiza_Item()
                CarregarLotesQuantidadeIndisponivel(ed_Lancamento.Text, "TBL_NOTAS_FATURAMENTO_ITENS", LotesIndisponiveis)

                RecalcularFcpItensNota(ed_Lancamento.Text, ed_Cliente.Text, False)

                ' Runs the subgroup quantity-discount validation again for the deleted item's
                ' material.
                _notaVendaServico.ValidarDescontoQuantidadeSubGrupo(CInt(ed_Lancamento.Text), codigo_material)

            Else

                ' A non-numeric ID means the item was never saved, so only cancelling the entry is
                ' confirmed. The recalculations below run on both paths.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            AtualizarValoresRetidos()

            'Atualziar o valor do total destacado retenção.
            Call AtualizarTotalRetencaoNota()
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_NOTAS_FATURAMENTO", ed_Lancamento.Text, ed_Cliente.Text)

            Call Carrega_Totais_Itens()

            Call Novo(2)

            GerarPagamentoAutomaticamente()

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' A new service is built on each call for the invoice's payable payments.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Nota, TipoPagamento.Pagar, CInt(ed_Lancamento.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            ' If an instalment falls below the allowed minimum, all of the invoice's payments are
            ' removed before the error is shown.
            Dim nota As NotaFiscal

            nota = _faturamentoServicoBusca.ObterNotaFiscal(CInt(ed_Lancamento.Text))

            If nota IsNot Nothing Then
                _faturamentoRepositorio.RemoverPagamentos(OrigemPagamento.Nota, nota.Codigo)
            End If

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when the user declines the prompt. It returns True when Verifica_Frete is
    ''' false, when the values are zeroed, and after a caught exception.
    ''' </summary>
    Private Function Zerar_Valores_Rateio(ByVal X_Mensagem As Boolean) As Boolean
        Zerar_Valores_Rateio = True
        Try
            If Verifica_Frete() = True Then

                If X_Mensagem = True Then

                    If MsgBox("Os Valores de Frete, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & vbCr & "Confirma Operação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                               My.Application.Info.Title) = MsgBoxResult.No Then

                        Return False

                    End If

                End If

                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = 0, VL_SEGURO = 0, VL_OUTRAS = 0, VL_DESCONTO = 0 WHERE CD_LANCAMENTO = " & CInt(ed_Lancamento.Text))
                ' Stores the row's MD5 again after the UPDATE has changed the header values.
                Call GravarMD5($"CD_LANCAMENTO = {CInt(ed_Lancamento.Text)}", "TBL_NOTAS_FATURAMENTO", "")

                ' Mirrors the zeroed values on the open header form so its fields match the
                ' database.
                frm_Notas_Faturamento.txt_VlFrete_NF.Text = "0,00"
                frm_Notas_Faturamento.txt_VlOutras.Text = "0,00"
                frm_Notas_Faturamento.txt_VlSeguro.Text = "0,00"
                frm_Notas_Faturamento.txt_VlDesconto.Text = "0,00"

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

End Class
