/*
 * Builds the chart-of-accounts payload text, one Gerar line for each item in Entidade, for
 * IntegracaoBase to send.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.PlanoConta;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class PlanoContaIntegracao: IntegracaoBase<Lancamento>
    {
        public PlanoContaIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // An empty Entidade list produces an empty string. A null list throws
            // NullReferenceException.
            dados.Entidade.ForEach(x => dadosGerados.AppendLine(x.Gerar()));

            return dadosGerados.ToString();
        }
    }
}
