/*
 * Describes the fiscal printer line of the PDV export, tagged "C". It holds the company CNPJ,
 * printer code, description, serial number, type, Reducao Z increment, ECF till number and model
 * code, numbered 2 to 9.
 */
using Mivorio.GeradorArquivoTexto;

#nullable disable
namespace Mivorio.IntegracaoSyn.Entidades.Lancamentos.Pdv
{
    public class ImpressoraFiscal : ConteudoLinha
    {
        [ValorTexto(Indice = 1)]
        public string Identificador { get; } = "C";

        [ValorTexto(Indice = 2)]
        public string CnpjEmpresa { get; set; }

        /// <summary>
        /// A non-nullable int, so it reads 0 until set; ReducaoZ carries a property of the same
        /// name.
        /// </summary>
        [ValorNumerico(Indice = 3)]
        public int CodigoImpressoraFiscal { get; set; }

        [ValorTexto(Indice = 4)]
        public string DescricaoImpressoraFiscal { get; set; }

        [ValorTexto(Indice = 5)]
        public string NumeroSerie { get; set; }

        [ValorTexto(Indice = 6)]
        public string TipoImpressoraFiscal { get; set; }

        [ValorNumerico(Indice = 7)]
        public int IncrementoReducaoZ { get; set; }

        [ValorTexto(Indice = 8)]
        public int NumeroCaixaEcf { get; set; }

        [ValorTexto(Indice = 9)]
        public string CodigoModeloDocumento { get; set; }

        public ImpressoraFiscal() : base("") { }
    }
}
