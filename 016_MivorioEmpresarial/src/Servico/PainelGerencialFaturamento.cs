/*
 * Loads the management panel's sales returns through ADO.NET, opening one connection per call from
 * the string kept at construction. The query left-joins city, issued note and payment form, so a
 * return that lacks any of them still appears. ISNULL turns a missing state, city, payment type,
 * payment form, total or quantity into 0.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>The billing data of the management panel (frm_Painel_Gerencial), read through the given SQL Server connection string.</summary>
    public class PainelGerencialFaturamento
    {
        private readonly string _conexao;

        public PainelGerencialFaturamento(string conexao)
        {
            _conexao = conexao;
        }

        /// <summary>
        /// The sales returns (the other notes' return items, SRE_REL_OUTRAS_NOTAS_DEVOLUCOES, as NOTAS) with the customer's state and
        /// the note's payment form and type. The filters are the panel's conditions on NOTAS, each beginning with AND.
        /// </summary>
        public List<DevolucaoFaturamentoPainelGerencial> BuscarDevolucoes(string filtroData, string filtroEmpresa, string filtroFilial)
        {
            var devolucoes = new List<DevolucaoFaturamentoPainelGerencial>();
            // The three filter strings are joined after WHERE (1 = 1) as plain text, not as
            // parameters. So each must be empty or begin with AND, and it may refer to the NOTAS,
            // CIDADES, EMITIDAS or FORMAS aliases.
            using (var conexao = new SqlConnection(_conexao))
            using (var comando = new SqlCommand(
                "SELECT NOTAS.CD_CLIENTE, NOTAS.CD_MATERIAL, ISNULL(CIDADES.CD_ESTADO, 0) AS CD_ESTADO, ISNULL(NOTAS.CD_CIDADE, 0) AS CD_CIDADE, " +
                "ISNULL(FORMAS.CD_TIPO_PAGAMENTO, 0) AS CD_TIPO_PAGAMENTO, ISNULL(EMITIDAS.CD_FORMA_PAGAMENTO, 0) AS CD_FORMA_PAGAMENTO, NOTAS.DT_EMISSAO, " +
                "ISNULL(NOTAS.VL_TOTAL, 0) AS VL_TOTAL, ISNULL(NOTAS.NR_QUANTIDADE, 0) AS NR_QUANTIDADE " +
                "FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES NOTAS " +
                "LEFT JOIN DBO.TBL_ENDERECO_CIDADES CIDADES ON CIDADES.CD_CIDADE = NOTAS.CD_CIDADE " +
                "LEFT JOIN DBO.TBL_NOTAS_EMITIDAS EMITIDAS ON EMITIDAS.CD_NOTA = NOTAS.CD_LANCAMENTO " +
                "LEFT JOIN DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO FORMAS ON FORMAS.CD_FORMA_PAGAMENTO = EMITIDAS.CD_FORMA_PAGAMENTO " +
                "WHERE (1 = 1)" + filtroData + filtroEmpresa + filtroFilial, conexao))
            {
                conexao.Open();
                // Columns are read by name. CD_CLIENTE, CD_MATERIAL and DT_EMISSAO have no ISNULL,
                // so a NULL in any of them makes Convert throw, and the whole call fails instead
                // of skipping that row.
                using (var leitor = comando.ExecuteReader())
                    while (leitor.Read())
                        devolucoes.Add(new DevolucaoFaturamentoPainelGerencial
                        {
                            cdEntidade = Convert.ToInt32(leitor["CD_CLIENTE"]),
                            cdMaterial = Convert.ToInt32(leitor["CD_MATERIAL"]),
                            cdEstado = Convert.ToInt32(leitor["CD_ESTADO"]),
                            cdCidade = Convert.ToInt32(leitor["CD_CIDADE"]),
                            cdTipoPagamento = Convert.ToInt32(leitor["CD_TIPO_PAGAMENTO"]),
                            cdFormaPagamento = Convert.ToInt32(leitor["CD_FORMA_PAGAMENTO"]),
                            dtEmissao = Convert.ToDateTime(leitor["DT_EMISSAO"]),
                            vlDevolucao = Convert.ToDecimal(leitor["VL_TOTAL"]),
                            quantidade = Convert.ToDecimal(leitor["NR_QUANTIDADE"])
                        });
            }
            // When no row matches the filters, the list is empty, never null.
            return devolucoes;
        }
    }
}
