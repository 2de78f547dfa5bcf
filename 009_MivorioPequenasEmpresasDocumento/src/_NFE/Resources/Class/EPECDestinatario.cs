/*
 * Holds the recipient part of an EPEC event: its state, a CNPJ or CPF string, a state
 * registration, and the invoice total, ICMS and ST values.
 */
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class EPECDestinatario
    {
        public UnidadeFederativa UF { get; set; }
        public string CNPJCPF { get; set; }
        public string InscricaoEstadual { get; set; }
        public decimal ValorTotalNF { get; set; }
        public decimal ValorICMS { get; set; }
        public decimal ValorST { get; set; }
    }
}
