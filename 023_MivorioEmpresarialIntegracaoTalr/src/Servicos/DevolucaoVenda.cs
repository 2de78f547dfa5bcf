using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Mivorio.Empresarial.IntegracaoTalroLix.Model;
using Mivorio.Empresarial.IntegracaoTalroLix.Parametros;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Servicos
{
    /// <summary>
    /// Registers the full or partial return of a sale with the external sales service and stores
    /// the returned date on the duty-free invoice record.
    /// </summary>
    public class DevolucaoVenda : ServicoModel
    {
        public DevolucaoVenda(ApiSerPro api, int codigoUsuario)
            : base(api, codigoUsuario)
        {

        }

        /// <summary>
        /// Builds the partial-return request: controlled products, imported and domestic totals in
        /// the sale currency, and the invoice key with the sale identifier.
        /// </summary>
        private ParametrosDevolucaoParcial BuscarDadosDevolucaoVenda(int codigoLancamento)
        {
            return new ParametrosDevolucaoParcial
            {
                Produtos = ListaProdutos(codigoLancamento),
                ValorTotalItensImportados = _repositorio.BuscarPorQuery<decimal>(RetornarSqlPesquisaTotalProdutos(codigoLancamento, true)),
                ValorTotalItensNacionais = _repositorio.BuscarPorQuery<decimal>(RetornarSqlPesquisaTotalProdutos(codigoLancamento, false)),
                Venda = _repositorio.BuscarPorQuery<ParametrosVendaDevolucaoEntrega>(RetornarSqlBuscaDadosVenda(codigoLancamento))
            };
        }

        private DateTime? DevolverIntegralmente(int codigoLancamento)
        {
            try
            {
                var venda = _api.DevolverVendaIntegralmente(_repositorio.BuscarPorQuery<ParametrosVendaDevolucaoEntrega>(RetornarSqlBuscaDadosVenda(codigoLancamento)));
                // The date is written only after the service call succeeds; if the update then
                // fails, the service already holds the return but the record keeps its old date.
                _repositorio.Query(RetornarSqlGravarDevolucaoVenda(codigoLancamento, venda.DataHora));

                return venda.DataHora;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        private DateTime? DevolverParcialmente(int codigoLancamento)
        {
            try
            {
                var venda = _api.DevolverVendaParcialmente(BuscarDadosDevolucaoVenda(codigoLancamento));
                _repositorio.Query(RetornarSqlGravarDevolucaoVenda(codigoLancamento, venda.DataHora));

                return venda.DataHora;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        private List<Produto> ListaProdutos(int codigoLancamento)
        {
            var produtos = _repositorio.BuscarTodosPorQuery<Produto>(RetornarSqlPesquisaProdutosControlados(codigoLancamento)).ToList();
            // An empty list becomes null so the partial-return request carries no product list
            // instead of an empty one.
            return produtos.Count > 0 ? produtos : null;
        }

        public DateTime? Devolver(int codigoLancamento)
        {
            try
            {
                // Full return only when the original invoice's product value equals the issued
                // note's product value; otherwise the query finds no row, gives null, and a
                // partial return is sent.
                var codigoDevolucaoIntegral = _repositorio.BuscarPorQuery<int?>(RetornarSqlPesquisaVericacaoTipoDevolucao(codigoLancamento));
                // Both branches run the same date update after the call, so whatever the service
                // returns is stored before it reaches the caller.
                return (codigoDevolucaoIntegral != null ? DevolverIntegralmente(codigoLancamento) : DevolverParcialmente(codigoLancamento));
            }
            catch (Exception ex)
            {
                // Any failure in the lookup, the service call or the update ends here, so callers
                // only see null and the user sees the message.
                MessageBox.Show(ex.Message, "Erro ao devolver a venda", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return null;
            }
        }

        /// <summary>
        /// Método utilizado para retornar o comando utilizado para buscar as informações da nota utilizadas como parâmetros para efetuar
        /// a devolução de uma venda junto ao lojista
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser efetuada a devolução</param>
        /// <returns>Comando SQL utilizado para buscar os dados de uma nota utilizados para efetuar a devolução</returns>
        private String RetornarSqlBuscaDadosVenda(int codigoLancamento)
        {
            var stb = new StringBuilder(146);

            stb.AppendLine("SELECT TBL_NOTAS_EMITIDAS.NR_CHAVE_NFE as ChaveNFe,");
            stb.AppendLine("       DS_ID_VENDA as IdentificacaoVenda");
            stb.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            stb.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO");
            stb.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO");
            stb.AppendLine(String.Format("WHERE TBL_NOTAS_EMITIDAS.CD_NOTA = {0}", codigoLancamento));

            return stb.ToString();
        }

        /// <summary>
        /// Método utilizado gravar data da ultima devolução na nota informada 
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser utilizado para gravar a data da devolução</param>
        /// <param name="dataDevolucao">Data que foi efetuada a devolução</param>
        /// <returns>Comando que será utilizado para gravar a data da devolução da nota</returns>
        private String RetornarSqlGravarDevolucaoVenda(int codigoLancamento, DateTime dataDevolucao)
        {
            var stb = new StringBuilder();

            stb.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_TALROLIX");
            // The "s" format gives a sortable ISO value such as 2024-03-05T14:30:00, which the
            // database reads the same way under any regional setting.
            stb.AppendLine("   SET DT_ULTIMA_DEVOLUCAO = '" + dataDevolucao.ToString("s") + "'");
            stb.AppendLine("  FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            stb.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO");
            stb.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO");
            // CD_NOTA is the issued return note; the joins lead from it back to the original
            // sale's duty-free record, which is the row updated.
            stb.AppendLine(String.Format(" WHERE CD_NOTA = {0}", codigoLancamento));

            return stb.ToString();
        }

        /// <summary>
        /// Método utilizado para retornar os comandos utilizados para pesquisar os produtos controlados na nota 
        /// indicada para efetuar a devolução total/parcial 
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser utilizada para buscar os produtos controlados</param>
        /// <returns>Comando SQL</returns>
        private String RetornarSqlPesquisaProdutosControlados(int codigoLancamento)
        {
            var stb = new StringBuilder();

            stb.AppendLine("SELECT TBL_MATERIAIS.NR_TIPO_PRODUTO_TALROLIX AS CodigoProduto,");
            // Quantity for product type 1 is multiplied by the unit capacity when one is set; for
            // example 3 units of capacity 0.75 give 2.25. Other types, or a missing capacity, use
            // the plain quantity.
            stb.AppendLine("       CONVERT(decimal(18, 2), round((SUM(TBL_NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE)) * IIF(NR_TIPO_PRODUTO_TALROLIX = 1");
            stb.AppendLine("                                                                                         AND TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE IS NOT NULL, TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE, 1), 2)) AS Quantidade,");
            // Net value is total minus item and shared discounts, divided by the exchange rate;
            // for example (100 - 10) / 4.5 gives 20.00.
            stb.AppendLine("       CONVERT(decimal(18, 2), SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_TOTAL - (TBL_NOTAS_EMITIDAS_ITENS.VL_DESCONTO_ITEM + TBL_NOTAS_EMITIDAS_ITENS.VL_DESCONTO_RATEADO))/VL_COTACAO) AS ValorTotal");
            stb.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS");
            stb.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA");
            stb.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA");
            stb.AppendLine("INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL");
            // Only materials with a positive duty-free product type count as controlled; the left
            // join keeps items whose unit has no capacity row.
            stb.AppendLine("AND TBL_MATERIAIS.NR_TIPO_PRODUTO_TALROLIX > 0");
            stb.AppendLine("LEFT JOIN TBL_MATERIAIS_UNIDADE ON TBL_MATERIAIS_UNIDADE.CD_UNIDADE = TBL_MATERIAIS.CD_UNIDADE");
            stb.AppendLine(String.Format("WHERE TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = {0}", codigoLancamento));
            stb.AppendLine("GROUP BY NR_TIPO_PRODUTO_TALROLIX,");
            stb.AppendLine("         VL_COTACAO,");
            stb.AppendLine("         TBL_NOTAS_EMITIDAS.NR_QUANTIDADE,");
            stb.AppendLine("         TBL_MATERIAIS_UNIDADE.NR_CAPACIDADE");

            return stb.ToString();
        }

        /// <summary>
        /// Método utilizado para retornar o comando utilizado para pesquisar o valor total de importados e nacionais que foi vendido na nota 
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser calculado as informações</param>
        /// <param name="buscarProdutosImportados">Parâmetro para informar se irá pesquisar o valor total de itens importados(True) ou nacionais(False)</param>
        /// <returns>Comando SQL</returns>
        private String RetornarSqlPesquisaTotalProdutos(int codigoLancamento, Boolean buscarProdutosImportados)
        {
            var stb = new StringBuilder(550);

            stb.AppendLine("SELECT CONVERT(decimal(18,2),SUM(TBL_NOTAS_EMITIDAS_ITENS.VL_TOTAL - TBL_NOTAS_EMITIDAS_ITENS.VL_DESCONTO_ITEM - TBL_NOTAS_EMITIDAS_ITENS.VL_DESCONTO_RATEADO)/VL_COTACAO) as ValorTotal");
            stb.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS");
            stb.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA");
            stb.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA");
            stb.AppendLine("INNER JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL");
            // Grouping by exchange rate means a note with several rates returns several rows,
            // while the caller reads a single value.
            stb.AppendLine("WHERE NR_ORIGEM_MERCADORIA_TALROLIX " + (buscarProdutosImportados ? "NOT" : "") + " in (0,2) AND");
            stb.AppendLine(String.Format("      TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = {0}", codigoLancamento));
            stb.AppendLine("GROUP BY VL_COTACAO ");

            return stb.ToString();
        }

        /// <summary>
        /// Método utilizado para retornar o comando utilizado para efetuar a verificação da venda que foi realizada se é uma devolução integral ou parcial
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser utilizado no cálculo da devolução</param>
        /// <returns>Comando SQL</returns>
        private String RetornarSqlPesquisaVericacaoTipoDevolucao(int codigoLancamento)
        {
            var stb = new StringBuilder();

            stb.AppendLine("SELECT TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO");
            stb.AppendLine("FROM TBL_NOTAS_EMITIDAS");
            stb.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_EMITIDAS.CD_NOTA_FATURAMENTO_IMPORTADA");
            // A row exists only when the product values match, so the returned code marks a full
            // return.
            stb.AppendLine("WHERE TBL_NOTAS_FATURAMENTO.VL_PRODUTOS = TBL_NOTAS_EMITIDAS.VL_PRODUTOS AND ");
            stb.AppendLine(String.Format("      TBL_NOTAS_EMITIDAS.CD_NOTA = {0}", codigoLancamento));

            return stb.ToString();
        }


    }
}
