using System;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Entities.Financeiro;
using Mivorio.Empresarial.Entities.Materiais;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>The price index of a payment method on an item's value.</summary>
    public interface IItemLancamentoServico
    {
        RetornoValoresIndice CalcularIndiceValor(double valorUnitario, double valorDesconto, double percentualDesconto, string codigoFormaPagamento);
    }

    /// <summary>
    /// Item rules of the sales and entry screens: the payment method's price index (TBL_FINANCEIRO_FORMAS_PAGAMENTO.
    /// PR_INDICE_VENDA: a positive index raises the price, a negative one is a discount), an order's prices
    /// redone for a new payment method, the item a grouped billing checks stock for, and the serial numbers
    /// an entry's weapons need.
    /// </summary>
    public partial class ItemLancamentoServico : IItemLancamentoServico
    {
        private readonly IRepositorioBase _repositorio;

        public ItemLancamentoServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        public RetornoValoresIndice CalcularIndiceValor(double valorUnitario, double valorDesconto, double percentualDesconto, string codigoFormaPagamento)
        {
            var indice = IndiceFormaPagamento(codigoFormaPagamento);
            var unitario = (decimal)valorUnitario;
            var retorno = new RetornoValoresIndice { ValorVenda = unitario, ValorDesconto = (decimal)valorDesconto, PercentualDesconto = (decimal)percentualDesconto };
            if (indice > 0)
                retorno.ValorVenda = Math.Round(unitario + unitario * indice / 100m, 4);
            else if (indice < 0)
            {
                retorno.PercentualDesconto += -indice;
                retorno.ValorDesconto += Math.Round(unitario * -indice / 100m, 2);
            }
            return retorno;
        }

        /// <summary>
        /// The order's items priced again from the material's sale value (VL_VENDA, or VL_VENDA_DOIS when the
        /// wallet uses the second price, "2") with the new payment method's index; totals less their discount.
        /// </summary>
        public void CalcularIndicePedido(int codigoPedido, string valorVendaCarteira, int codigoFormaPagamento)
        {
            var coluna = valorVendaCarteira == "2" ? "VL_VENDA_DOIS" : "VL_VENDA";
            var fator = 1m + IndiceFormaPagamento(codigoFormaPagamento.ToString()) / 100m;
            Executar($"UPDATE I SET VL_UNITARIO = ROUND(M.{coluna} * @fator, 4), VL_TOTAL = ROUND(I.NR_QUANTIDADE * ROUND(M.{coluna} * @fator, 4), 2) - ISNULL(I.VL_DESCONTO, 0) " +
                     "FROM TBL_PEDIDOS_ITENS I INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_PEDIDO = @pedido AND ISNULL(M.{coluna}, 0) > 0",
                P("fator", fator), P("pedido", codigoPedido));
        }

        /// <summary>The first item of the invoice (or of the other note, when gerarOutrasNotas) with the branch of its document.</summary>
        public DadosItensFaturamentoAgrupado ObterItemFaturamentoAgrupado(int codigoLancamento, bool gerarOutrasNotas)
        {
            var sql = gerarOutrasNotas
                ? "SELECT TOP 1 I.CD_CME AS CodigoCme, I.CD_MATERIAL AS CodigoMaterial, N.CD_FILIAL AS CodigoFilial, I.NR_QUANTIDADE AS Quantidade, I.CD_LOTE AS CodigoLote, " +
                  "I.CD_ALMOXARIFADO AS CodigoAlmoxarifado FROM TBL_NOTAS_EMITIDAS_ITENS I INNER JOIN TBL_NOTAS_EMITIDAS N ON N.CD_NOTA = I.CD_NOTA WHERE I.CD_NOTA = @lancamento ORDER BY I.CD_ITEM"
                : "SELECT TOP 1 I.CD_CME AS CodigoCme, I.CD_MATERIAL AS CodigoMaterial, N.CD_FILIAL AS CodigoFilial, I.NR_QUANTIDADE AS Quantidade, I.CD_LOTE AS CodigoLote, " +
                  "I.CD_ALMOXARIFADO AS CodigoAlmoxarifado FROM TBL_NOTAS_FATURAMENTO_ITENS I INNER JOIN TBL_NOTAS_FATURAMENTO N ON N.CD_LANCAMENTO = I.CD_LANCAMENTO " +
                  "WHERE I.CD_LANCAMENTO = @lancamento ORDER BY I.CD_ITEM";
            return Consultar<DadosItensFaturamentoAgrupado>(sql, P("lancamento", codigoLancamento)).FirstOrDefault();
        }

        /// <summary>Every weapon item of the entry (TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO) has a serial number per unit.</summary>
        public bool ValidaProdutoArmamentoNumeroSerie(int codigoEntrada)
        {
            return Consultar<int>(
                "SELECT COUNT(*) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS I INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL " +
                "WHERE I.CD_ENTRADA = @entrada AND M.CD_CONTROLE_ARMAMENTO = @arma AND I.NR_QUANTIDADE > (SELECT COUNT(*) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE S " +
                "WHERE S.CD_ENTRADA = I.CD_ENTRADA AND S.CD_MATERIAL = I.CD_MATERIAL AND S.CD_ITEM = I.CD_ITEM)",
                P("entrada", codigoEntrada), P("arma", (int)TipoControleArmamento.Arma)).FirstOrDefault() == 0;
        }

        private static decimal IndiceFormaPagamento(string codigoFormaPagamento)
        {
            if (string.IsNullOrWhiteSpace(codigoFormaPagamento))
                return 0m;
            return Consultar<decimal?>("SELECT PR_INDICE_VENDA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = @forma",
                P("forma", codigoFormaPagamento.Trim())).FirstOrDefault() ?? 0m;
        }
    }
}

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>The item of a grouped billing whose stock is checked (ItemLancamentoServico), in the namespace the billing screen imports.</summary>
    public class DadosItensFaturamentoAgrupado
    {
        public int CodigoCme { get; set; }
        public int CodigoMaterial { get; set; }
        public int CodigoFilial { get; set; }
        public decimal Quantidade { get; set; }
        public int? CodigoLote { get; set; }
        public int? CodigoAlmoxarifado { get; set; }
    }
}
