/*
 * Holds two read-only lookups, each on its own data context: the ICMS-family sums of an emitted
 * note's items, and the latest traveller allowance looked up for a CPF, mapped by column aliases
 * onto CotaViajanteConsulta.
 */
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>A traveller allowance looked up by CPF (TBL_MATERIAIS_COTA_VIAJANTE), as the allowance screen prints it.</summary>
    public class CotaViajanteConsulta
    {
        /// <summary>
        /// Each property is filled from the same-named alias in ObterCotaViajante's query, so
        /// renaming one without its alias leaves it at its default.
        /// </summary>
        public string NumeroCpf { get; set; }
        public System.DateTime? DataConsulta { get; set; }
        public string NomeViajante { get; set; }
        public System.DateTime? DataUltimaVenda { get; set; }
        public decimal ValorSaldo { get; set; }
        public decimal Quantidade { get; set; }
        public int? CodigoUsuario { get; set; }
        public int? CodigoUsuarioAtualizacao { get; set; }
        public System.DateTime? DataCadastro { get; set; }
        public System.DateTime? DataAtualizacao { get; set; }
    }

    public partial class FaturamentoRepositorio
    {
        /// <summary>The sums of the note's items' ICMS, ICMS ST, FCP and FCP ST (TBL_NOTAS_EMITIDAS_ITENS).</summary>
        public DadosIcmsItens RetornarValorTotalIcmsItens(int codigoNota)
        {
            // ISNULL around each SUM makes a note with no items return one row of zeros, because
            // an aggregate without GROUP BY always yields a row.
            using (var contexto = new BancoContexto())
                return contexto.Query<DadosIcmsItens>(
                    "SELECT ISNULL(SUM(VL_ICMS), 0) AS ValorTotalIcms, ISNULL(SUM(VL_ICMS_SUBST), 0) AS ValorTotalIcmsSubstituicao, ISNULL(SUM(VL_FCP), 0) AS ValorTotalFcp, " +
                    "ISNULL(SUM(VL_FCP_ST), 0) AS ValorTotalFcpSt FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota", new DataParameter("nota", codigoNota)).FirstOrDefault();
        }

        /// <summary>The latest allowance looked up for the CPF, or null.</summary>
        public CotaViajanteConsulta ObterCotaViajante(string numeroCpf)
        {
            // TOP 1 with DT_CONSULTA descending keeps only the most recent lookup when the CPF was
            // queried more than once. The CPF string is compared exactly, so its formatting must
            // match the stored value.
            using (var contexto = new BancoContexto())
                return contexto.Query<CotaViajanteConsulta>(
                    "SELECT TOP 1 NR_CPF AS NumeroCpf, DT_CONSULTA AS DataConsulta, DS_NOME_VIAJANTE AS NomeViajante, DT_ULTIMA_VENDA AS DataUltimaVenda, VL_SALDO AS ValorSaldo, NR_QUANTIDADE AS Quantidade, " +
                    "CD_USUARIO AS CodigoUsuario, CD_USUARIOAT AS CodigoUsuarioAtualizacao, DT_CADASTRO AS DataCadastro, DT_ATUALIZACAO AS DataAtualizacao " +
                    "FROM TBL_MATERIAIS_COTA_VIAJANTE WHERE NR_CPF = @cpf ORDER BY DT_CONSULTA DESC", new DataParameter("cpf", numeroCpf)).FirstOrDefault();
        }
    }
}
