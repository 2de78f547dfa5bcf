/*
 * Line record of taxes withheld on exit documents, marked by the constant identifier "K" with a
 * fixed TipoRetencao of 3. Its groups mirror ImpostoRetidoEntrada, but almost every amount and
 * code is initialized to zero, so even the nullable ones start at 0 rather than null. The three
 * forecast dates are non-nullable DateTime, so an unset one holds DateTime.MinValue.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoRetidoSaida : ConteudoLinha
    {
        [ValorTexto]
        public string Identificador { get; } = "K";

        /// <summary>
        /// Get-only, so every instance carries 3 and callers cannot change it.
        /// </summary>
        [ValorNumerico]
        public int TipoRetencao { get; } = 3;

        #region INSS

        /// <summary>
        /// An explicit 0.00m keeps the value at scale two, so a default ToString prints 0.00 rather
        /// than 0.
        /// </summary>
        [ValorDecimal]
        public decimal ValorBaseCalculoInss { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaInss { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorInss { get; set; } = 0.00m;

        #endregion

        #region Iss

        [ValorDecimal]
        public decimal ValorBaseCalculoIssqn { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaIssqn { get; set; } = 0.00m;

        /// <summary>
        /// Initialized with scale four: it equals 0.00m but, by decimal's own ToString, prints as
        /// 0.0000 unless reassigned.
        /// </summary>
        [ValorDecimal]
        public decimal ValorIssqn { get; set; } = 0.0000m;

        /// <summary>
        /// Non-nullable, so it holds DateTime.MinValue until a date is assigned.
        /// </summary>
        [ValorData]
        public DateTime DataPrevIssqn { get; set; }

        #endregion

        #region IRRF/IRPJ

        /// <summary>
        /// Nullable, yet initialized to 0.00m; it is null only if a caller assigns null.
        /// </summary>
        [ValorDecimal]
        public decimal? ValorBaseCalculoIRPJ { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal? AliquotaIRPJ { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal? ValorIrpj { get; set; } = 0.00m;

        //Código do imposto do IRPJ relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoIrpj { get; set; } = 0;

        //Codigo de variação do IRPJ relacionado a forma de retenção
        [ValorNumerico]
        public int? VariacaoImpostoIrpj { get; set; } = 0;

        [ValorDecimal]
        public decimal? ValorBaseCalculoIrrfIrpj { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal? AliquotaIrrfIrpj { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal? ValorIrrfIrpj { get; set; } = 0.00m;

        //Código do imposto do IRRF relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoIrrfIrpj { get; set; } = 0;

        [ValorNumerico]
        public int? VariacaoImpostoIrrfIrpj { get; set; } = 0;

        /// <summary>
        /// Non-nullable; DateTime.MinValue until set.
        /// </summary>
        [ValorData]
        public DateTime DataPrevIrrfIrpj { get; set; }

        #endregion

        #region PIS/COFINS/CSLL

        /// <summary>
        /// Not computed here from the PIS and COFINS amounts; the caller supplies it.
        /// </summary>
        [ValorDecimal]
        public decimal ValorTotalPisCofins { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorBaseCalculoPis { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaPis { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorPis { get; set; } = 0.00m;

        //Código do imposto do PIS relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoPis { get; set; } = 0;

        [ValorNumerico]
        public int? VariacaoImpostoPis { get; set; } = 0;

        [ValorDecimal]
        public decimal ValorBaseCalculoCofins { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaCofins { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorCofins { get; set; } = 0.00m;

        //Código do imposto do COFINS relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoCofins { get; set; } = 0;

        [ValorNumerico]
        public int? VariacaoImpostoCofins { get; set; } = 0;

        [ValorDecimal]
        public decimal ValorBaseCalculoCsll { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaCsll { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorCsll { get; set; } = 0.00m;

        //Código do imposto do CSLL relacionado a classificação fiscal
        [ValorNumerico]
        public int? CodigoImpostoCsll { get; set; } = 0;

        [ValorNumerico]
        public int? VariacaoImpostoCsll { get; set; } = 0;

        /// <summary>
        /// Non-nullable; DateTime.MinValue until set.
        /// </summary>
        [ValorData]
        public DateTime DataPrevPisCofinsCsll { get; set; }

        #endregion  
    }
}
