/*
 * Line record of taxes withheld on entry documents, marked by the constant identifier "L". Like
 * the other line classes it derives from ConteudoLinha, and every property carries a
 * GeradorArquivoTexto attribute stating whether it is text, numeric, decimal or date. Values are
 * grouped by tax: INSS, ISSQN, IRPJ/IRRF and PIS/COFINS/CSLL. Nothing is initialized explicitly,
 * so non-nullable amounts start at 0 and nullable ones at null. ImpostoRetidoSaida, by contrast,
 * initializes its amounts to 0.00m.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoRetidoEntrada : ConteudoLinha
    {
        /// <summary>
        /// Get-only constant with no setter. The sibling line classes use their own letters: A, B,
        /// K and P.
        /// </summary>
        [ValorTexto]
        public string Identificador { get; } = "L";

        /// <summary>
        /// Non-nullable int, so an unset CFOP stays 0 rather than null.
        /// </summary>
        [ValorNumerico]
        public int CodigoCFOP { get; set; }

        #region INSS

        /// <summary>
        /// INSS and ISSQN amounts are non-nullable, so an unset value is 0, never null.
        /// </summary>
        [ValorDecimal]
        public decimal ValorBaseCalculoInss { get; set; }

        [ValorDecimal]
        public decimal AliquotaInss { get; set; }

        [ValorDecimal]
        public decimal ValorInss { get; set; }

        #endregion

        #region Iss

        [ValorDecimal]
        public decimal ValorBaseCalculoIssqn { get; set; }

        [ValorDecimal]
        public decimal AliquotaIssqn { get; set; }

        [ValorDecimal]
        public decimal ValorIssqn { get; set; }

        #endregion

        #region IRRF/IRPJ

        /// <summary>
        /// The IRPJ and IRRF amounts, codes and date are nullable and stay null unless assigned.
        /// </summary>
        [ValorDecimal]
        public decimal? ValorBaseCalculoIRPJ { get; set; }

        [ValorDecimal]
        public decimal? AliquotaIRPJ { get; set; }

        [ValorDecimal]
        public decimal? ValorIrpj { get; set; }

        //Código do imposto do IRPJ relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoIrpj { get; set; }

        //Codigo de variação do IRPJ relacionado a forma de retenção
        [ValorNumerico]
        public int? VariacaoImpostoIrpj { get; set; }

        [ValorDecimal]
        public decimal? ValorBaseCalculoIrrfIrpj { get; set; }

        [ValorDecimal]
        public decimal? AliquotaIrrfIrpj { get; set; }

        [ValorDecimal]
        public decimal? ValorIrrfIrpj { get; set; }

        //Código do imposto do IRRF relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoIrrfIrpj { get; set; }

        [ValorNumerico]
        public decimal? VariacaoImpostoIrrfIrpj { get; set; }

        /// <summary>
        /// Nullable, unlike the non-nullable date fields of ImpostoRetidoSaida.
        /// </summary>
        [ValorData]
        public DateTime? DataIrrfIrpj { get; set; }

        #endregion

        #region PIS/COFINS/CSLL

        /// <summary>
        /// Set independently: nothing in this class adds ValorPis, ValorCofins and ValorCsll, so
        /// whoever fills the record keeps this total consistent with them.
        /// </summary>
        [ValorDecimal]
        public decimal ValorTotalPisCofinsCsll { get; set; }

        [ValorDecimal]
        public int? TipoRetencaoPisCofinsCsll { get; set; }

        /// <summary>
        /// PIS, COFINS and CSLL bases, rates and amounts are non-nullable and default to 0, while
        /// their tax and variation codes are nullable.
        /// </summary>
        [ValorDecimal]
        public decimal ValorBaseCalculoPis { get; set; }

        [ValorDecimal]
        public decimal AliquotaPis { get; set; }

        [ValorDecimal]
        public decimal ValorPis { get; set; }

        //Código do imposto do PIS relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoPis { get; set; }

        [ValorNumerico]
        public decimal? VariacaoImpostoPis { get; set; }

        [ValorDecimal]
        public decimal ValorBaseCalculoCofins { get; set; }

        [ValorDecimal]
        public decimal AliquotaCofins { get; set; }

        [ValorDecimal]
        public decimal ValorCofins { get; set; }

        //Código do imposto do COFINS relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoCofins { get; set; }

        [ValorNumerico]
        public decimal? VariacaoImpostoCofins { get; set; }

        [ValorDecimal]
        public decimal ValorBaseCalculoCsll { get; set; }

        [ValorDecimal]
        public decimal AliquotaCsll { get; set; }

        [ValorDecimal]
        public decimal ValorCsll { get; set; }

        //Código do imposto do CSLL relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoCsll { get; set; }

        [ValorNumerico]
        public decimal? VariacaoImpostoCsll { get; set; }

        /// <summary>
        /// Stays null unless assigned.
        /// </summary>
        [ValorData]
        public DateTime? DataPagamentoPisCofinsCsll { get; set; }

        #endregion  
    }
}
