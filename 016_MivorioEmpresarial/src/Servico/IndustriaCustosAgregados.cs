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
