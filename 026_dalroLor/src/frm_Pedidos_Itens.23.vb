' Records order items against stock lots on the item form, using the form's text boxes as the
' state shared between steps. When a lot lacks stock, the lot service can spread the quantity over
' valid lots, and one item is saved per lot by filling the fields and calling Gravar. A helper
' recomputes the total for area-based pricing.
Imports System.Data.OleDb
Imports ADODB
Imports MRG.Controls.UI
Imports dalroLor.frm_Principal
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
Imports Mivorio.Empresarial.BD.Tabelas.MultiplasClassificacoes
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Enumeracoes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the caller may add the item as entered. It returns False when the quantity
    ''' was already split across lots or when the shortfall was refused. With automatic inclusion it
    ''' returns True at once. Example: asking 10 with 4 left in the lot and a non-empty split list
    ''' saves the split lines and returns False.
    ''' </summary>
    Private Function ValidarInclusaoPorLote(inclusaoAutomaticaLote As Boolean, codigoLote As Int32, codigoProduto As Int32, quantidadeSolicitada As Decimal) As Boolean
        If inclusaoAutomaticaLote = False Then
            Dim estoqueDisponivelLote = _estoqueServico.ObterEstoqueDisponivel(codigoProduto, codigoLote)

            ' An empty nature field becomes code 0.
            Dim codigoNaturezaBC = If(String.IsNullOrEmpty(txt_CME.Text), 0, txt_CME.Text)

            Dim naturezaBC = _materialRepositorio.ObterNatureza(codigoNaturezaBC)

            ' A lot with no stock is accepted when its nature does not control stock.
            If estoqueDisponivelLote = 0 AndAlso naturezaBC.Estoque = False Then
                Return True
            End If

            If quantidadeSolicitada > estoqueDisponivelLote Then
                Dim listaLotesValidosConsumos = _loteServico.ObterLotesValidosConsumoDistribuidos(codigoLote, codigoProduto, quantidadeSolicitada, False)

                If listaLotesValidosConsumos.Count > 0 Then
                    IncluirItensDistribuidamenteLote(listaLotesValidosConsumos)
                    Return False
                End If

                ' With no split available, the lot service decides whether to allow the shortfall;
                ' if it refuses, the lot field is flagged.
                If Not _loteServico.MensagemInclusaoSemEstoque(inclusaoAutomaticaLote, codigoProduto, estoqueDisponivelLote, quantidadeSolicitada, CInt(codigoNaturezaBC)) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Quantidade em lote indisponível!", ErrorIconAlignment.MiddleLeft)
                    Return False
                End If

                Return True
            End If
        Else
            Return inclusaoAutomaticaLote
        End If

        Return True
    End Function

    Private Sub IncluirItensDistribuidamenteLote(lotesValidosConsumo As List(Of MaterialEstoqueLote))
        ' Read once so every lot line is saved with the same unit price.
        Dim valorUnitario = txt_VlUnitario.Text
        For Each lote In lotesValidosConsumo
            GravarItemLoteAutomaticamente(lote, valorUnitario)
        Next
    End Sub

    Private Sub GravarItemLoteAutomaticamente(lote As MaterialEstoqueLote, valorUnitario As Decimal)
        Dim dcs = _materialRepositorio.BuscarMaterial(lote.CodigoMaterial)

        txt_Produto.Text = lote.CodigoMaterial
        lbl_Produto.Text = dcs.Descricao
        lbl_Unidade.Text = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialUnidade)(Function(x) x.Codigo = dcs.CodigoUnidade).FirstOrDefault().Abreviatura
        txt_NrQuantidade.Text = lote.NumeroEstoque
        txt_Lote.Text = lote.CodigoLote
        txt_VlUnitario.Text = valorUnitario

        ' Lets the form repaint the filled fields before saving.
        Application.DoEvents()

        Gravar(0, True)
    End Sub

    Private Function CalculaValorTotalItemValorMetragem() As Object
        ' An empty product field is passed as code 0.
        ed_VlTotal.Text = CalcularValorTotalMetragem(If(txt_Produto.Text = "", 0, txt_Produto.Text), MetroQuadradoCalculado, txt_NrQuantidade.Text, txt_VlUnitario.Text)
    End Function

End Class
