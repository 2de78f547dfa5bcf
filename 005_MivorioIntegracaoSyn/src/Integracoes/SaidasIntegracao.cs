/*
 * Overrides GerarDados of IntegracaoBase to turn an outgoing Lancamento into a single text
 * payload. Each record is rendered with Gerar using a semicolon separator and written on its own
 * line by AppendLine. Suppliers and products come first. Then, for each segment in turn, come its
 * documents, CFOP taxes, product details, federal taxes, receivables, receivable instalments,
 * IBS/CBS taxes, state taxes and withheld taxes, in that order.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Requisicoes;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Saida;
using RestSharp;
using Mivorio.Empresarial.Utilitarios;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class SaidasIntegracao : IntegracaoBase<Lancamento>
    {
        public SaidasIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico) { }

        /// <summary>
        /// Every list is dereferenced without a null check except ImpostosIbsCbs and
        /// ImpostosRetidos, so a null one throws NullReferenceException. An empty list simply adds
        /// no lines.
        /// </summary>
        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new System.Text.StringBuilder();
            dados.Fornecedores.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
            dados.Produtos.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));

            foreach (var segmentos in dados.Segmentos)
            {
                segmentos.DocumentosFiscais.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.ImpostosCfop.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.DetalhamentosProdutos.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.ImpostosFederais.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.DuplicatasAReceber.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.DuplicatasAReceberParcelas.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                // The null-conditional operator makes a null list skip this record type instead of
                // throwing.
                segmentos.ImpostosIbsCbs?.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.ImpostosEstaduais.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
                segmentos.ImpostosRetidos?.ForEach(x => dadosGerados.AppendLine(x.Gerar("", ";", null, null, true)));
            }

            return dadosGerados.ToString();
        }
    }
}
