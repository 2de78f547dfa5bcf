using System;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
    /// Data of a referenced paper invoice. Modelo is text and nothing here checks it against the
    /// allowed values 55 or 06.
    /// </summary>
    public class ReferenciaNotaFiscal
    {
        /// <summary>
        /// Colocar o CPNJ ou CPF do paginte.
        /// </summary>
        public string CNPJCPF { get; set; }
        /// <summary>
        /// Modelo da Nota Fiscal deve ser 55 ou 06.
        /// </summary>
        public string Modelo { get; set; }

        /// <summary>
        /// Série do documento relacionado.
        /// </summary>
        public string Serie { get; set; }
        /// <summary>
        /// Subsérie do Documento Fiscal.
        /// </summary>
        public string Subserie { get; set; }

        /// <summary>
        /// Número do documento fiscal.
        /// </summary>
        public string NumeroDocumento { get; set; }

        /// <summary>
        /// Valor dos produtos da nota referência.
        /// </summary>
        public decimal ValorDocumento { get; set; }

        /// <summary>
        /// Data da Emissão da Nota Fiscal.
        /// </summary>
        public DateTime DataEmissao { get; set; }
        /// <summary>
        /// DataEmissao defaults to DateTime.MinValue and ValorDocumento to zero.
        /// </summary>
        public ReferenciaNotaFiscal()
        {

        }

    }
}
