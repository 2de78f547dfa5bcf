/*
 * Describes a per-product IBS/CBS line, identifier "I", tagged Indice 1 to 29. It carries the
 * product's sequence, reference, date, unit, quantity and prices, followed by IBS (state and
 * municipal), CBS, selective-tax and IPI figures. Each property also carries a Description
 * attribute that gives its meaning in Portuguese. Two fields, the total IBS rate and the total IBS
 * value, are computed from the state and municipal parts instead of being stored, so they always
 * follow the current part values.
 */
using Mivorio.GeradorArquivoTexto;
using System;
using System.ComponentModel;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Base
{
    public class ImpostoIbsCbs : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        [Description("Identificador do registro")]
        public string Identificador => "I";

        [ValorNumerico(Indice = 2)]
        [Description("Número de sequência do produto no documento fiscal")]
        public int Sequencia { get; set; }

        [ValorTexto(Indice = 3)]
        [Description("Referência do produto")]
        public string ReferenciaProduto { get; set; }

        [ValorData(Indice = 4)]
        [Description("Data de emissão do documento fiscal")]
        public DateTime DataLancamento { get; set; }

        [ValorTexto(Indice = 5)]
        [Description("Unidade de medida do produto")]
        public string UnidadeMedida { get; set; }

        [ValorDecimal(Indice = 6, Precisao = 6)]
        [Description("Quantidade do produto")]
        public decimal Quantidade { get; set; }

        [ValorDecimal(Indice = 7)]
        [Description("Valor unitário do produto")]
        public decimal ValorUnitario { get; set; }

        /// <summary>
        /// Stored as the caller sets it; the class does not compute it from Quantidade and
        /// ValorUnitario.
        /// </summary>
        [ValorDecimal(Indice = 8)]
        [Description("Valor total do produto (Quantidade × Valor Unitário)")]
        public decimal ValorTotal { get; set; }

        /// <summary>
        /// The state and municipal IBS parts are nullable; the totals at Indice 16 and 17 count a
        /// null part as zero.
        /// </summary>
        [ValorDecimal(Indice = 9)]
        [Description("Alíquota do IBS competência estadual (UF)")]
        public decimal? AliquotaIbsEstadual { get; set; }

        [ValorDecimal(Indice = 10)]
        [Description("Valor do IBS competência estadual (UF)")]
        public decimal? ValorIbsEstadual { get; set; }

        [ValorDecimal(Indice = 11)]
        [Description("Alíquota do IBS Municipal")]
        public decimal? AliquotaIbsMunicipal { get; set; }

        [ValorDecimal(Indice = 12)]
        [Description("Valor do IBS Municipal")]
        public decimal? ValorIbsMunicipal { get; set; }

        /// <summary>
        /// The CST and the classification are plain ints, while the selective-tax pair at Indice 20
        /// and 21 is nullable.
        /// </summary>
        [ValorNumerico(Indice = 13)]
        [Description("CST IBS/CBS")]
        public int CstIbsCbs { get; set; }

        [ValorNumerico(Indice = 14)]
        [Description("Classificação Tributária IBS/CBS")]
        public int ClassificacaoTributariaIbsCbs { get; set; }

        [ValorDecimal(Indice = 15)]
        [Description("Base de cálculo IBS/CBS")]
        public decimal BaseCalculoIbsCbs { get; set; }

        [ValorDecimal(Indice = 16)]
        [Description("Alíquota do IBS (Alíquota IBS Municipal + Estadual)")]
        public decimal AliquotaIbsTotal => this.AliquotaIbsMunicipal.GetValueOrDefault() + this.AliquotaIbsEstadual.GetValueOrDefault();

        [ValorDecimal(Indice = 17)]
        [Description("Valor do IBS (Valor IBS Municipal + Estadual)")]
        public decimal ValorIbsTotal => this.ValorIbsMunicipal.GetValueOrDefault() + this.ValorIbsEstadual.GetValueOrDefault();

        [ValorDecimal(Indice = 18)]
        [Description("Alíquota da CBS")]
        public decimal AliquotaCbs { get; set; }

        [ValorDecimal(Indice = 19)]
        [Description("Valor da CBS")]
        public decimal ValorCbs { get; set; }

        /// <summary>
        /// All selective-tax fields are nullable, so a product outside that tax can leave them
        /// null.
        /// </summary>
        [ValorNumerico(Indice = 20)]
        [Description("CST do Imposto Seletivo")]
        public int? CstImpostoSeletivo { get; set; }

        [ValorNumerico(Indice = 21)]
        [Description("Classificação Tributária do Imposto Seletivo")]
        public int? ClassificacaoTributariaImpostoSeletivo { get; set; }

        [ValorDecimal(Indice = 22)]
        [Description("Base de cálculo do Imposto Seletivo")]
        public decimal? BaseCalculoImpostoSeletivo { get; set; }

        [ValorDecimal(Indice = 23)]
        [Description("Alíquota do Imposto Seletivo")]
        public decimal? AliquotaImpostoSeletivo { get; set; }

        /// <summary>
        /// A rate per unit of measure, kept separate from AliquotaImpostoSeletivo at Indice 23.
        /// </summary>
        [ValorDecimal(Indice = 24)]
        [Description("Alíquota específica por unidade de medida")]
        public decimal? AliquotaImpostoSeletivoUnidadeMedida { get; set; }

        [ValorDecimal(Indice = 25)]
        [Description("Valor do Imposto Seletivo")]
        public decimal? ValorImpostoSeletivo { get; set; }
        
        /// <summary>
        /// The IPI fields are all nullable here, unlike AliquotaIpi and ValorIpi in
        /// DetalhamentoProduto.
        /// </summary>
        [ValorNumerico(Indice = 26)]
        [Description("CST IPI")]
        public int? CstIpi { get; set; }

        [ValorDecimal(Indice = 27)]
        [Description("Base de cálculo do IPI")]
        public decimal? BaseCalculoIpi { get; set; }

        [ValorDecimal(Indice = 28)]
        [Description("Alíquota do IPI")]
        public decimal? AliquotaIpi { get; set; }

        [ValorDecimal(Indice = 29)]
        [Description("Valor do IPI")]
        public decimal? ValorIpi { get; set; }

        public ImpostoIbsCbs() : base("", false, false)
        {

        }
    }
}
