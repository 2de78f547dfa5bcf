/*
 * Turns a Pdv Lancamento into payload text for IntegracaoBase. No supplier or product records are
 * written. Each segment writes its coupon and fiscal-printer groups in a fixed order, one Gerar
 * line per record.
 */
using System.Text;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public class LancamentoFiscalIntegracao : IntegracaoBase<Lancamento>
    {
        public LancamentoFiscalIntegracao(DadosErp dadosErp, TipoServico tipoServico) : base(dadosErp, tipoServico)
        {
        }

        protected override string GerarDados(Lancamento dados)
        {
            var dadosGerados = new StringBuilder();

            // Per segment the order is: coupon header, Z reduction, ICMS totalizers, fiscal
            // printer, CFOP taxes, coupon detail, then federal taxes. Every list must be non-null.
            foreach (var segmentos in dados.Segmentos)
            {
                segmentos.LancamentoCabecalhoCupom.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ReducaoZ.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.TotalizadoresICms.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpressoraFiscal.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosCfop.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.DetalhamentoCupom.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
                segmentos.ImpostosFederais.ForEach(x => dadosGerados.AppendLine(x.Gerar()));
            }

            return dadosGerados.ToString();
        }
    }
}
