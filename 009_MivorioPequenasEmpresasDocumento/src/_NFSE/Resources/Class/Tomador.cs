/*
 * Carries the customer's identifiers, contact data and address as settable properties; Endereco
 * starts as an empty instance, and the two bool flags read false until set.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    /// <summary>O tomador (cliente) do serviço.</summary>
    public class Tomador
    {
        public string CPFCNPJ { get; set; }
        public string IE { get; set; }
        public string IM { get; set; }
        public string RazaoSocial { get; set; }
        public string NomeFantasia { get; set; }
        public string Email { get; set; }
        public string TelefoneDDD { get; set; }
        public string Telefone { get; set; }
        public int CodigoMunicipio { get; set; }
        public string IndicadorEstrangeiro { get; set; }
        public bool DescontaRetencaoTotalNF { get; set; }
        public bool RetemIss { get; set; }
        public Endereco Endereco { get; set; } = new Endereco();
    }
}
