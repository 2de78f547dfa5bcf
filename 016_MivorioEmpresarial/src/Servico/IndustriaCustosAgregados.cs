using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The added costs of produced products: those set for a product (TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM) and those
    /// recorded on a production order (TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS), through the given connection string.
    /// </summary>
    public class IndustriaCustosAgregados
    {
        private readonly string _conexao;

        public IndustriaCustosAgregados(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>The added costs set for the product.</summary>
        public List<DadosMaterialCustoAgregado> BuscarCustosAgregadosProduto(int codigoProduto)
        {
            var custos = new List<DadosMaterialCustoAgregado>();
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "SELECT CD_CUSTO_ITEM, PR_CUSTO, VL_CUSTO FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM WHERE CD_MATERIAL = @produto ORDER BY CD_CUSTO_ITEM", conexao))
            {
                comando.Parameters.AddWithValue("@produto", codigoProduto);
                conexao.Open();
                using (var leitor = comando.ExecuteReader())
                    while (leitor.Read())
                        custos.Add(new DadosMaterialCustoAgregado
                        {
                            CodigoCustoItem = Convert.ToInt32(leitor["CD_CUSTO_ITEM"]),
                            PercentualCusto = leitor["PR_CUSTO"] == DBNull.Value ? 0 : Convert.ToDecimal(leitor["PR_CUSTO"]),
                            ValorCusto = leitor["VL_CUSTO"] == DBNull.Value ? 0 : Convert.ToDecimal(leitor["VL_CUSTO"])
                        });
            }
            return custos;
        }

        /// <summary>
        /// Records the product's added costs on the production order: a cost set as a share
        /// takes that share of the order's pointed cost, one set as a value is taken per unit produced (as the
        /// order's added-costs screen stores them).
        /// </summary>
        public void SalvarCustosAgregadosProdutoProduzido(List<DadosMaterialCustoAgregado> custos, int codigoProduto, int codigoOrdemProducao, decimal valorCustoTotalApontado)
        {
            var quantidade = BuscarQuantidadeProdutoProduzido(codigoOrdemProducao, codigoProduto);
            using (var conexao = new SqlConnection(_conexao))
            {
                conexao.Open();
                using (var transacao = conexao.BeginTransaction())
                {
                    foreach (var custo in custos)
                        using (var inserir = new SqlCommand(
                            "INSERT INTO DBO.TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS (CD_ORDEM_PRODUCAO, CD_PRODUTO_PRODUZIDO, CD_CUSTO_AGREGADO, PR_CUSTO, VL_CUSTO) " +
                            "VALUES (@ordem, @produto, @custo, @percentual, @valor)", conexao, transacao))
                        {
                            inserir.Parameters.AddWithValue("@ordem", codigoOrdemProducao);
                            inserir.Parameters.AddWithValue("@produto", codigoProduto);
                            inserir.Parameters.AddWithValue("@custo", custo.CodigoCustoItem);
                            inserir.Parameters.AddWithValue("@percentual", custo.PercentualCusto);
                            inserir.Parameters.AddWithValue("@valor", custo.PercentualCusto > 0
                                ? Math.Round(valorCustoTotalApontado * custo.PercentualCusto / 100, 2)
                                : custo.ValorCusto * quantidade);
                            inserir.ExecuteNonQuery();
                        }
                    transacao.Commit();
                }
            }
        }

        /// <summary>
        /// Recomputes the added costs recorded on the production order for the product after its pointed cost changed: a
        /// cost recorded as a share takes that share of the new cost, one set as a value its unit value (as set for the
        /// product) times the quantity produced, as SalvarCustosAgregadosProdutoProduzido records them.
        /// </summary>
        public void AtualizarValorCustoAgregado(int codigoOrdemProducao, int codigoProduto, decimal valorCustoTotalApontado, int quantidadeProduzida)
        {
            var custosProduto = BuscarCustosAgregadosProduto(codigoProduto);
            using (var conexao = new SqlConnection(_conexao))
            {
                conexao.Open();
                using (var transacao = conexao.BeginTransaction())
                {
                    using (var percentuais = new SqlCommand(
                        "UPDATE DBO.TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS SET VL_CUSTO = ROUND(@custo * PR_CUSTO / 100, 2) " +
                        "WHERE CD_ORDEM_PRODUCAO = @ordem AND CD_PRODUTO_PRODUZIDO = @produto AND PR_CUSTO > 0", conexao, transacao))
                    {
                        percentuais.Parameters.AddWithValue("@custo", valorCustoTotalApontado);
                        percentuais.Parameters.AddWithValue("@ordem", codigoOrdemProducao);
                        percentuais.Parameters.AddWithValue("@produto", codigoProduto);
                        percentuais.ExecuteNonQuery();
                    }
                    foreach (var custo in custosProduto.FindAll(c => c.PercentualCusto <= 0))
                        using (var valor = new SqlCommand(
                            "UPDATE DBO.TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS SET VL_CUSTO = @valor " +
                            "WHERE CD_ORDEM_PRODUCAO = @ordem AND CD_PRODUTO_PRODUZIDO = @produto AND CD_CUSTO_AGREGADO = @item AND ISNULL(PR_CUSTO, 0) <= 0", conexao, transacao))
                        {
                            valor.Parameters.AddWithValue("@valor", custo.ValorCusto * quantidadeProduzida);
                            valor.Parameters.AddWithValue("@ordem", codigoOrdemProducao);
                            valor.Parameters.AddWithValue("@produto", codigoProduto);
                            valor.Parameters.AddWithValue("@item", custo.CodigoCustoItem);
                            valor.ExecuteNonQuery();
                        }
                    transacao.Commit();
                }
            }
        }

        /// <summary>The quantity of the product the production order produced (TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO).</summary>
        public decimal BuscarQuantidadeProdutoProduzido(int codigoOrdemProducao, int codigoProduto)
        {
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "SELECT SUM(NR_QUANTIDADE_PRODUZIDA) FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = @ordem AND CD_MATERIAL = @produto", conexao))
            {
                comando.Parameters.AddWithValue("@ordem", codigoOrdemProducao);
                comando.Parameters.AddWithValue("@produto", codigoProduto);
                conexao.Open();
                var quantidade = comando.ExecuteScalar();
                return quantidade == null || quantidade == DBNull.Value ? 0 : Convert.ToDecimal(quantidade);
            }
        }
    }
}
