/*
 * Holds one product detail record of a fiscal document, a line starting with the identifier "E".
 * It carries the item's sequence, CFOP, unit, quantity and prices, and its ICMS, IPI, ISS and
 * ICMS-ST figures. None of its attributes sets an Indice value.
 */
using Mivorio.GeradorArquivoTexto;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class DetalhamentoProduto : ConteudoLinha
    {
        /// <summary>
        /// Get-only with an initializer, so every instance carries "E" and callers cannot change
        /// it.
        /// </summary>
        [ValorTexto]
        public string Identificador { get; } = "E";

        [ValorNumerico]
        public int Sequencia { get; set; }

        [ValorNumerico]
        public int CodigoCfop { get; set; }

        [ValorTexto]
        public string ReferenciaProduto { get; set; }

        [ValorTexto]
        public string CodigoUnidadeMedida { get; set; }

        /// <summary>
        /// Quantity uses Precisao = 6, while the other decimal fields leave the attribute's
        /// precision at its default.
        /// </summary>
        [ValorDecimal(Precisao = 6)]
        public decimal Quantidade { get; set; }

        [ValorDecimal]
        public decimal ValorUnitario { get; set; }

        [ValorDecimal]
        public decimal ValorTotal { get; set; }

        [ValorNumerico]
        public int CodigoSituacaoTributaria { get; set; }

        [ValorDecimal]
        public decimal ValorBaseCalculoIcms { get; set; }

        [ValorDecimal]
        public decimal AliquotaIcms { get; set; }

        [ValorDecimal]
        public decimal ValorIcms { get; set; }

        [ValorDecimal]
        public decimal ValorIsentasIcms { get; set; }

        [ValorDecimal]
        public decimal ValorOutrasIcms { get; set; }

        /// <summary>
        /// Nullable, unlike the ICMS situation code, so a product without IPI can leave it null.
        /// </summary>
        [ValorNumerico]
        public Nullable<int> CstIpi { get; set; }

        [ValorDecimal]
        public decimal ValorBaseCalculoIpi { get; set; }

        [ValorDecimal]
        public decimal AliquotaIpi { get; set; }

        [ValorDecimal]
        public decimal ValorIpi { get; set; }

        /// <summary>
        /// The exempt and other IPI amounts are get-only zeros, so they are never filled from
        /// outside.
        /// </summary>
        [ValorDecimal]
        public decimal ValorIsentasIpi { get; } = 0.00m;

        [ValorDecimal]
        public decimal ValorOutrasIpi { get; } = 0.00m;

        [ValorNumerico]
        public Nullable<int> CstIss { get; set; }

        /// <summary>
        /// The ISS base, rate and value are nullable and start as null, while the ICMS and IPI
        /// amounts are plain decimals that start at 0.
        /// </summary>
        [ValorDecimal]
        public Nullable<decimal> ValorBaseCalculoIss { get; set; }

        [ValorDecimal]
        public Nullable<decimal> AliquotaIss { get; set; }

        [ValorDecimal]
        public Nullable<decimal> ValorIss { get; set; }

        /// <summary>
        /// Same as for IPI: the exempt and other ISS amounts are fixed at 0.00.
        /// </summary>
        [ValorDecimal]
        public decimal ValorIsentasIss { get; } = 0.00m;

        [ValorDecimal]
        public decimal ValorOutrasIss { get; } = 0.00m;

        [ValorNumerico]
        public Nullable<int> CstIcmsSt { get; set; }

        [ValorDecimal]
        public decimal ValorBaseCalculoIcmsSt { get; set; }

        [ValorDecimal]
        public decimal AliquotaIcmsSt { get; set; }

        [ValorDecimal]
        public decimal ValorIcmsSt { get; set; }

        /// <summary>
        /// Nullable yet get-only and initialised to 0.00, so it never holds null; the same holds
        /// for OutrasSubstituicao.
        /// </summary>
        [ValorDecimal]
        public Nullable<decimal> ValorIsentasIcmsSt { get; } = 0.00m;

        [ValorDecimal]
        public Nullable<decimal> OutrasSubstituicao { get; } = 0.00m;

        [ValorDecimal]
        public decimal ValorDesconto { get; set; }

        [ValorDecimal]
        public decimal ValorDespesa { get; set; }

        /// <summary>
        /// Get-only and always 0.
        /// </summary>
        [ValorNumerico]
        public Nullable<int> QuantidadeSeloIpi { get; } = 0;

        [ValorNumerico]
        public int TipoEstoque { get; set; }

        [ValorDecimal]
        public Nullable<decimal> ValorFrete { get; set; }

        [ValorDecimal]
        public Nullable<decimal> ValorSeguro { get; set; }

        /// <summary>
        /// The toll value is get-only and fixed at 0.00.
        /// </summary>
        [ValorDecimal]
        public decimal ValorPedagio { get; } = 0.00m;

        /// <summary>
        /// An enum value passed through ValorNumerico; it stays null when the caller does not set
        /// it.
        /// </summary>
        [ValorNumerico]
        public Nullable<IndicadorNaturezaFrete> IndicadorNaturezaFrete { get; set; }

        [ValorDecimal]
        public Nullable<decimal> ValorAbatimentoNaoTributado { get; } = 0.00m;

        /// <summary>
        /// The char '0' passed through ValorTexto; get-only, so every record carries it.
        /// </summary>
        [ValorTexto]
        public Nullable<char> TipoMovimentacao { get; } = '0';

        public DetalhamentoProduto() : base("", false, false)
        {

        }
    }
}
