using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Configuracoes;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>
    /// The NFS-e reads and writes of 026's invoice screens: the branch's NFS-e settings (TBL_NFSE_CONFIGURACOES)
    /// and the invoice's NFS-e status (TBL_NOTAS_FATURAMENTO.CD_STATUS_NFSE).
    /// </summary>
    public class NfseRepositorio
    {
        private readonly IRepositorioBase _repositorio;

        public NfseRepositorio(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>The branch's NFS-e settings, or null when it has none.</summary>
        public ConfiguracaoNfse BuscarConfiguracao(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracaoNfse>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }

        /// <summary>Sets the NFS-e status of the branch's invoice with that launch code.</summary>
        public void AtualizarStatusNota(int codigoLancamento, int codigoEmpresa, int codigoFilial, int status)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute(
                    "UPDATE TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFSE = @status WHERE CD_LANCAMENTO = @lancamento AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("status", status), new DataParameter("lancamento", codigoLancamento),
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial));
        }
    }
}
