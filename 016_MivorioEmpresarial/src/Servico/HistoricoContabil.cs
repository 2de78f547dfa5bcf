using System.Data.SqlClient;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Dominio.ObjetosDeValor;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// What an accounting history (TBL_CONTABIL_HISTORICO) adds to an entry's text, and the entry's details it takes
    /// them from (SEL_CONTABIL_LANCAMENTOS_CTB), read through the program's configured database.
    /// </summary>
    public class HistoricoContabil
    {
        private readonly string _conexao;

        public HistoricoContabil()
        {
            _conexao = ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao());
        }

        /// <summary>The history's text options; null when there is no such history.</summary>
        public ConfiguracaoHistoricoContabil BuscarConfiguracoesHistorico(int codigoHistorico)
        {
            return LeitorRegistros.Ler<ConfiguracaoHistoricoContabil>(_conexao,
                "SELECT X_DOCUMENTO, X_ENTIDADE, X_PARCELA, X_CHEQUE, X_REFERENTE, X_COMPLEMENTO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = @historico",
                new SqlParameter("@historico", codigoHistorico)).FirstOrDefault();
        }

        /// <summary>
        /// The accounting entry's document, entity, instalment, text and complement (SEL_CONTABIL_LANCAMENTOS_CTB by CD_ID; its
        /// text DS_TEXTO is what the entry refers to); null when there is no such entry.
        /// </summary>
        public InformacoesAdicionaisLancamentoCTB BuscarInformacoesLancamentoContabil(int idLancamento)
        {
            return LeitorRegistros.Ler<InformacoesAdicionaisLancamentoCTB>(_conexao,
                "SELECT CAST(NR_DOCUMENTO AS VARCHAR(60)) AS NR_DOCUMENTO, DS_ENTIDADE, CAST(NR_PARCELA AS VARCHAR(20)) AS NR_PARCELA, DS_TEXTO AS DS_REFERENTE, DS_COMPLEMENTO " +
                "FROM DBO.SEL_CONTABIL_LANCAMENTOS_CTB WHERE CD_ID = @id",
                new SqlParameter("@id", idLancamento)).FirstOrDefault();
        }
    }

    /// <summary>The details of an accounting entry that its history may add to the entry's text.</summary>
    public class InformacoesAdicionaisLancamentoCTB
    {
        public string nrDocumento { get; set; } = "";
        public string dsEntidade { get; set; } = "";
        public string nrParcela { get; set; } = "";
        public string dsReferente { get; set; } = "";
        public string dsComplemento { get; set; } = "";
    }
}
