/*
 * Describes a withheld-tax line, identifier "K", with a fixed withholding type of 3. It holds INSS
 * and ISSQN, IRPJ and IRRF, and PIS, COFINS and CSLL amounts, with a date for each group. Every
 * amount, code and variation starts at zero, so a caller sets only the taxes actually withheld and
 * the rest keep zero.
 */
using Mivorio.GeradorArquivoTexto;
using System;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoRetido : ConteudoLinha
    {
        [ValorTexto]
        public string Identificador { get; } = "K";

        /// <summary>
        /// Get-only and always 3.
        /// </summary>
        [ValorNumerico]
        public int TipoRetencao { get; } = 3;

        /// <summary>
        /// The three dates have no initializer, so an unset date holds DateTime.MinValue.
        /// </summary>
        [ValorData]
        public DateTime DataPrevIssqn { get; set; }

        [ValorDecimal]
        public decimal ValorBaseCalculoInss { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaInss { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorInss { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorBaseCalculoIssqn { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaIssqn { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorIssqn { get; set; } = 0.00m;

        [ValorData]
        public DateTime DataPrevIrrfIrpj { get; set; }

        /// <summary>
        /// The IRPJ and IRRF fields are nullable but start at zero, so they stay non-null unless a
        /// caller assigns null.
        /// </summary>
        [ValorDecimal]
        public Nullable<decimal> ValorBaseCalculoIRPJ { get; set; } = 0.00m;

        [ValorDecimal]
        public Nullable<decimal> AliquotaIRPJ { get; set; } = 0.00m;

        [ValorDecimal]
        public Nullable<decimal> ValorIrpj { get; set; } = 0.00m;

        /// <summary>
        /// Each tax has a code and variation pair of nullable ints that start at 0.
        /// </summary>
        [ValorNumerico]
        public Nullable<int> CodigoImpostoIrpj { get; set; } = 0;

        [ValorNumerico]
        public Nullable<int> VariacaoImpostoIrpj { get; set; } = 0;

        [ValorDecimal]
        public Nullable<decimal> ValorBaseCalculoIrrf { get; set; } = 0.00m;

        [ValorDecimal]
        public Nullable<decimal> AliquotaIrrf { get; set; } = 0.00m;

        [ValorDecimal]
        public Nullable<decimal> ValorIrrf { get; set; } = 0.00m;

        [ValorNumerico]
        public Nullable<int> CodigoImpostoIrrf { get; set; } = 0;

        [ValorNumerico]
        public Nullable<int> VariacaoImpostoIrrf { get; set; } = 0;

        [ValorData]
        public DateTime DataPrevPisCofinsCsll { get; set; }

        /// <summary>
        /// Set separately; nothing here sums ValorPis and ValorCofins into it.
        /// </summary>
        [ValorDecimal]
        public decimal ValorTotalPisCofins { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorBaseCalculoPis { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaPis { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorPis { get; set; } = 0.00m;

        [ValorNumerico]
        public Nullable<int> CodigoImpostoPis { get; set; } = 0;

        [ValorNumerico]
        public Nullable<int> VariacaoImpostoPis { get; set; } = 0;

        [ValorDecimal]
        public decimal ValorBaseCalculoCofins { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaCofins { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorCofins { get; set; } = 0.00m;

        [ValorNumerico]
        public Nullable<int> CodigoImpostoCofins { get; set; } = 0;

        [ValorNumerico]
        public Nullable<int> VariacaoImpostoCofins { get; set; } = 0;

        [ValorDecimal]
        public decimal ValorBaseCalculoCsll { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal AliquotaCsll { get; set; } = 0.00m;

        [ValorDecimal]
        public decimal ValorCsll { get; set; } = 0.00m;

        [ValorNumerico]
        public Nullable<int> CodigoImpostoCsll { get; set; } = 0;

        [ValorNumerico]
        public Nullable<int> VariacaoImpostoCsll { get; set; } = 0;

        public ImpostoRetido() : base("", false, false)
        {
        }
    }
}
