using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;
using Mivorio.Empresarial.Entities.Configuracoes;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The company's tax settings and the branch's NFS-e settings the invoicing and nature screens read.</summary>
    public partial class FaturamentoRepositorio
    {
        /// <summary>The company's tax settings (TBL_IMPOSTOS), or null.</summary>
        public Imposto BuscarImposto(int codigoEmpresa)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Imposto>().FirstOrDefault(i => i.Codigo == codigoEmpresa);
        }

        /// <summary>The branch's quotation settings (TBL_CONFIGURACOES_ORCAMENTOS), or null.</summary>
        public ConfiguracaoOrcamento ObterConfiguracoesOrcamento(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracaoOrcamento>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }

        /// <summary>The branch's NFS-e settings, or null.</summary>
        public ConfiguracaoNfse ObterConfiguracaoNfse(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<ConfiguracaoNfse>().FirstOrDefault(c => c.CodigoEmpresa == codigoEmpresa && c.CodigoFilial == codigoFilial);
        }
    }
}
