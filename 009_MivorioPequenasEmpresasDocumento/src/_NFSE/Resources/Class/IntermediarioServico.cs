/*
 * Holds three optional text fields identifying a service intermediary, with no behaviour of its
 * own.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class IntermediarioServico
    {
        public string RazaoSocial { get; set; } //opcional
        public string InscricaoMunicipal { get; set; } //opcional
        public string CNPJ { get; set; } //opcional
    }
}
