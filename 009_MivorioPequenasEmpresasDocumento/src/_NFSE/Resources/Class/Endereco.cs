/*
 * Holds one address as independent settable properties with no checks. Prestador and Tomador each
 * start with an empty instance of it, and its int codes read 0 until assigned.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    /// <summary>Endereço do prestador ou do tomador; UF "EX" e município 9999999 para o exterior.</summary>
    public class Endereco
    {
        public string Logradouro { get; set; }
        public string Numero { get; set; }
        public string Complemento { get; set; }
        public string Bairro { get; set; }
        public string CEP { get; set; }
        public int CodigoMunicipio { get; set; }
        public string DescricaoMunicipio { get; set; }
        public string Cidade { get; set; }
        public string UF { get; set; }
        public int CodigoPais { get; set; }
        public int CodigoSiafi { get; set; }
    }
}
