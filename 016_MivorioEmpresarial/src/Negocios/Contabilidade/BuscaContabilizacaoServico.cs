using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

namespace Mivorio.Empresarial.Negocios.Contabilidade
{
    /// <summary>Accounting of the registrations a run creates, for the user, branch and company it runs for.</summary>
    public class BuscaContabilizacaoServico
    {
        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public BuscaContabilizacaoServico(int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>
        /// When the company generates its chart of accounts automatically (TBL_EMPRESAS.X_GERAR_PLANO_CONTAS_AUTOMATICO,
        /// with the customers' parent account in CD_CONTA_CLIENTES), adds the customer's own account under
        /// that parent unless the chart already has one for its CPF/CNPJ.
        /// </summary>
        public void GerarPlanoContasAutomaticamente(Entidade entidade)
        {
            using (var contexto = new BancoContextoBase())
            {
                var contaPai = contexto.Consultar<int?>("SELECT CD_CONTA_CLIENTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = @empresa AND X_GERAR_PLANO_CONTAS_AUTOMATICO = @sim",
                    new DataParameter("empresa", _codigoEmpresa), new DataParameter("sim", true)).FirstOrDefault();
                if (contaPai == null)
                    return;

                var contas = contexto.GetTable<PlanoConta>().Where(x => x.CodigoEmpresa == _codigoEmpresa);
                if (contas.Any(x => x.CpfCnpj == entidade.NumeroCPFCNPJ))
                    return;

                var pai = contas.FirstOrDefault(x => x.CodigoConta == contaPai.Value);
                if (pai == null)
                    return;

                var filhas = contas.Count(x => x.CodigoContaVinculada == pai.CodigoConta);
                contexto.Inserir(new PlanoConta
                {
                    Codigo = (contexto.GetTable<PlanoConta>().Max(x => (int?)x.Codigo) ?? 0) + 1,
                    CodigoEmpresa = _codigoEmpresa,
                    CodigoConta = (contas.Max(x => (int?)x.CodigoConta) ?? 0) + 1,
                    CodigoContaVinculada = pai.CodigoConta,
                    CpfCnpj = entidade.NumeroCPFCNPJ,
                    DescricaoClassificacao = $"{pai.DescricaoClassificacao}.{filhas + 1}",
                    DescricaoConta = entidade.Nome,
                    Tipo = pai.Tipo
                });
            }
        }
    }
}
