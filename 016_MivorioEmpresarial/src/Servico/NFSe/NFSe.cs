using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Dominio.ObjetosDeValor.NFSe;
using Mivorio.Empresarial.Enumerador;

namespace Mivorio.Empresarial.Servico.NFSe
{
    /// <summary>
    /// The branch's NFS-e settings (TBL_NFSE_CONFIGURACOES: environment NR_AMBIENTE, key DS_CHAVE_NFSE or login DS_LOGIN), its web services
    /// (TBL_NFSE_WEBSERVICE: DS_URL by DS_SERVICO and environment) and a service invoice as the NFS-e view gives it (SEL_NFSE_FATURAMENTO).
    /// </summary>
    public static class NFSe
    {
        public static int ObterAmbiente(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int?>("SELECT TOP 1 NR_AMBIENTE FROM TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault() ?? 0;
        }

        /// <summary>The branch's web service address of the service kind in its environment; "" when none.</summary>
        public static string ObterEnderecoWsdl(int codigoRaisMunicipio, int codigoFilial, TipoServicoNfseEnum tipoServico, string softwareNfse)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>(
                    "SELECT TOP 1 W.DS_URL FROM TBL_NFSE_WEBSERVICE W WHERE W.CD_FILIAL = @filial AND W.DS_SERVICO = @servico " +
                    "AND (W.NR_AMBIENTE IS NULL OR W.NR_AMBIENTE = (SELECT TOP 1 C.NR_AMBIENTE FROM TBL_NFSE_CONFIGURACOES C WHERE C.CD_FILIAL = W.CD_FILIAL))",
                    new DataParameter("filial", codigoFilial), new DataParameter("servico", tipoServico.ToString())).FirstOrDefault() ?? "";
        }

        /// <summary>The branch's NFS-e access key, or its login when it has no key; "" when none.</summary>
        public static string ObterChaveOuLoginAcesso(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>("SELECT TOP 1 ISNULL(NULLIF(DS_CHAVE_NFSE, ''), DS_LOGIN) FROM TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault() ?? "";
        }

        /// <summary>The service invoice's NFS-e data (the given columns of SEL_NFSE_FATURAMENTO, all when none are given), or null.</summary>
        public static NFSeFaturamento ObterNotaFaturamento(int codigoLancamento, string campos)
        {
            return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery<NFSeFaturamento>(
                $"SELECT {(string.IsNullOrWhiteSpace(campos) ? "*" : campos)} FROM SEL_NFSE_FATURAMENTO WHERE CD_LANCAMENTO = {codigoLancamento}");
        }
    }
}
