/*
 * Builds NFC-e payload text from the same NfceCfe entities that CfeIntegracao uses, with an
 * identical body. The two classes differ only in the TipoServico their callers pass in, which
 * becomes GrupoLayout. Suppliers and products come first, then each segment's groups.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.NfceCfe;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class NfceIntegracao : IntegracaoBase<Lancamento>
    {
        public NfceIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Supplier and product records are written once for the whole Lancamento, ahead of all
            // segments.
            dados.Fornecedores.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            dados.Produtos.ForEach(x => dadosGerados.AppendLine(x.Gerar()));

            // Per segment: fiscal header, CFOP taxes, detail, federal taxes, receivables, then
            // installments. No list here is null-checked.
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
