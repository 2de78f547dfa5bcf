/*
 * Converts a Lancamento from the NfceCfe entities into line-based text, which
 * IntegracaoBase.Integrar places in DadosInsercao.Dados and sends. Suppliers and products are
 * written first. Then each segment is written in list order. The method body matches
 * NfceIntegracao's.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class CfeIntegracao : IntegracaoBase<Lancamento>
    {
        public CfeIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Each AppendLine ends a record's Gerar output with a newline. An empty list writes
            // nothing, but a null list throws NullReferenceException.
            dados.Fornecedores.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            dados.Produtos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));

            // Inside each segment the groups keep a fixed order: fiscal header, CFOP taxes,
            // detail, federal taxes, receivables, then their installments.
            foreach (var segmentos in dados.Segmentos)
            {
                segmentos.CabecalhoDocumentoFiscal.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostoCfop.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DetalhamentoDocumentoFiscal.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostoFederal.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DuplicatasReceber.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ParcelasDuplicatasReceber.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            }

            return dadosGerados.ToString();
        }
    }
}
