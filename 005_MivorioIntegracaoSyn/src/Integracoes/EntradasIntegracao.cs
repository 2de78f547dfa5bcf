/*
 * Builds the payload text for an Entrada Lancamento. Suppliers and products come first. Each
 * segment then writes nine record groups in a fixed order. Unlike the Cfe and Nfce flows, it
 * writes payables and their installments instead of receivables. It also adds IBS/CBS, state and
 * withheld tax groups.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Entrada;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class EntradasIntegracao : IntegracaoBase<Lancamento>
    {
        public EntradasIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            dados.Fornecedores.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            dados.Produtos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));

            // The segments are walked in list order, and all groups of one segment are written
            // before the next segment starts.
            foreach (var segmentos in dados.Segmentos)
            {
                segmentos.DocumentosFiscais.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosCfop.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DetalhamentosProdutos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosFederais.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                // Payables are written before their installments, so each parent duplicate's lines
                // come before its parcel lines.
                segmentos.DuplicatasAPagar.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DuplicatasAPagarParcelas.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                // The ?. skips ImpostosIbsCbs and, two lines below, ImpostosRetidos when they are
                // null. Every other list must be non-null, or the loop throws
                // NullReferenceException.
                segmentos.ImpostosIbsCbs?.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosEstaduais.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosRetidos?.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            }
            return dadosGerados.ToString();
        }
    }
}
