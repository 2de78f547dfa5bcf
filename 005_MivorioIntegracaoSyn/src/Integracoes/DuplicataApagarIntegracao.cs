/*
 * Writes only the payables list as the payload text, one Gerar line per duplicate, for
 * IntegracaoBase to send.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Duplicata.Pagar;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class DuplicataApagarIntegracao : IntegracaoBase<Lancamento>
    {
        public DuplicataApagarIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Gerar gets origemConcatenacao: false here, while the document-based integrations
            // call Gerar with no arguments.
            dados.DuplicatasAPagar.ForEach(x => dadosGerados.AppendLine(x.Gerar(origemConcatenacao: false)));

            return dadosGerados.ToString();
        }
    }
}
