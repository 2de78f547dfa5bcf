/*
 * Builds the payload text for accounting entries. It walks each segment and writes its accounting
 * lines and then its managerial lines, one Gerar line per entry.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Contabil;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class LancamentoContabilntegracao : IntegracaoBase<Lancamento>
    {
        public LancamentoContabilntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Segments without entries add nothing. No segments at all yields an empty string.
            // Neither list is null-checked.
            foreach (var segmento in dados.Segmentos)
            {
                segmento.LancamentoContabil.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmento.LancamentoGerencial.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            }

            return dadosGerados.ToString();
        }
    }
}
