/*
 * Writes only the receivables list as the payload text, one Gerar line per duplicate, for
 * IntegracaoBase to send.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Receber;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class DuplicataAreceberIntegracao : IntegracaoBase<Lancamento>
    {
        public DuplicataAreceberIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Gerar gets origemConcatenacao: false here, while the document-based integrations
            // call Gerar with no arguments.
            dados.DuplicataAReceber.ForEach(x => dadosGerados.AppendLine(x.Gerar(origemConcatenacao: false)));

            return dadosGerados.ToString();
        }
    }
}
