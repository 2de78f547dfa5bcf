using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Administracao.Email
{
    /// <summary>The e-mail configurations (TBL_CONFIGURACOES_EMAIL) the mail screen composes its messages with.</summary>
    public class BuscaEmailServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaEmailServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The configuration with the code (CD_CONFIGURACAO); null when there is none or no code is given.</summary>
        public ConfiguracaoEmail BuscarConfiguracoesEmail(int? codigoConfiguracao)
        {
            if (codigoConfiguracao == null)
                return null;
            return _contexto.Query<ConfiguracaoEmail>(
                "SELECT CD_CONFIGURACAO, DS_CONFIGURACAO, DS_TITULO_PADRAO, DS_CABECALHO_EMAIL, DS_RODAPE_EMAIL, " +
                "DS_TITULO_PADRAO_NFSE, DS_CABECALHO_EMAIL_NFSE, DS_RODAPE_EMAIL_NFSE FROM TBL_CONFIGURACOES_EMAIL WHERE CD_CONFIGURACAO = @configuracao",
                new DataParameter("configuracao", codigoConfiguracao.Value)).FirstOrDefault();
        }
    }

    /// <summary>The texts of an e-mail configuration: the default subject, the header and footer of the body, also for NFS-e mails.</summary>
    public class ConfiguracaoEmail
    {
        [Column("CD_CONFIGURACAO")] public int Codigo { get; set; }
        [Column("DS_CONFIGURACAO")] public string Descricao { get; set; }
        [Column("DS_TITULO_PADRAO")] public string DescricaoTituloPadrao { get; set; }
        [Column("DS_CABECALHO_EMAIL")] public string DescricaoCabecalhoEmail { get; set; }
        [Column("DS_RODAPE_EMAIL")] public string DescricaoRodapeEmail { get; set; }
        [Column("DS_TITULO_PADRAO_NFSE")] public string DescricaoTituloPadraoNfse { get; set; }
        [Column("DS_CABECALHO_EMAIL_NFSE")] public string DescricaoCabecalhoEmailNfse { get; set; }
        [Column("DS_RODAPE_EMAIL_NFSE")] public string DescricaoRodapeEmailNfse { get; set; }
    }
}
