/*
 * Describes one inventory line as a ConteudoLinha. Ten Indice-numbered fields carry the fixed "I"
 * identifier, the establishment CPF/CNPJ, the reason code, the product reference, description and
 * NCM, the date, stock quantity, unit value and total.
 */
using System;
using Mivorio.GeradorArquivoTexto;

namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario
{
    public class Inventario : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "I";

        [ValorTexto(Indice = 2)]
        public string CpfCnpjEstabelecimento { get; set; }

        [ValorTexto(Indice = 3)]
        public int CodigoMotivoInventario { get; set; }

        [ValorTexto(Indice = 4)]
        public string ReferenciaProduto { get; set; }

        [ValorTexto(Indice = 5)]
        public string DescricaoProduto { get; set; }

        [ValorTexto(Indice = 6)]
        public string NumeroNCM { get; set; }

        [ValorData(Indice = 7)]
        public DateTime DataInventario { get; set; }

        [ValorNumerico(Indice = 8)]
        public decimal QuantidadeEstoque { get; set; }

        [ValorNumerico(Indice = 9)]
        public decimal ValorUnitario { get; set; }

        [ValorDecimal(Indice = 10)]
        public double ValorTotal { get; set; }

        /// <summary>
        /// CodigoMaterial has no Valor attribute, so it stays outside the numbered fields.
        /// </summary>
        public int CodigoMaterial { get; set; }

        public Inventario() : base(string.Empty, false, false) { }
    }
}
