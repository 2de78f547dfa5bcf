/*
 * Describes a per-CFOP tax line, identifier "D", with nature, tax type, accounting value, base,
 * rate, tax value and exempt and other amounts.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoCfop : ConteudoLinha
    {
        /// <summary>
        /// DescricaoCfop, DescricaoExtensaoContabil, AliquotaIcms and CodigoNota carry no Valor
        /// attribute, so they stay on the object without being marked as line fields.
        /// </summary>
        public string DescricaoCfop { get; set; }

        public string DescricaoExtensaoContabil { get; set; }

        [ValorTexto]
        public string Identificador { get; } = "D";

        [ValorNumerico]
        public int Natureza { get; set; }

        /// <summary>
        /// TipoImposto is an enum passed through ValorNumerico.
        /// </summary>
        [ValorNumerico]
        public TipoImposto TipoImposto { get; set; }

        [ValorDecimal]
        public decimal ValorContabilImposto { get; set; }

        [ValorDecimal]
        public Nullable<decimal> BaseCalculoImposto { get; set; }

        [ValorDecimal]
        public Nullable<decimal> AliquotaImposto { get; set; }

        /// <summary>
        /// Kept apart from AliquotaImposto and not marked as a line field.
        /// </summary>
        public Nullable<decimal> AliquotaIcms { get; set; }

        [ValorDecimal]
        public Nullable<decimal> ValorImposto { get; set; }

        [ValorDecimal]
        public decimal IsentasImposto { get; set; }

        [ValorDecimal]
        public decimal OutrasImposto { get; set; }

        /// <summary>
        /// Somente para controle interno
        /// </summary>
        public decimal CodigoNota { get; set; }

        public ImpostoCfop() : base("", false, false)
        {

        }
    }
}
