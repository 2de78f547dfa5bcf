/*
 * Taker record typed like RetornoTomadorDTo. It shares its simple name with the JSON-mapped
 * DTos.Nfse.TomadorDTo, so the namespace decides which type is meant.
 */
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Tomador
{
    public class TomadorDTo
    {
        public string CpfCnpj { get; set; }
        public string RazaoSocial { get; set; }
        public EnderecoTomadorDTo Endereco { get; set; }
        public string Email { get; set; }
        /// <summary>
        /// The registration numbers here are long, unlike the strings in DTos.Nfse.TomadorDTo.
        /// </summary>
        public long InscricaoEstadual { get; set; }
        public string InscricaoMunicipal { get; set; }
        public long InscricaoSuframa { get; set; }
        public string NomeFantasia { get; set; }
        public bool OrgaoPublico { get; set; }
        public TelefoneDTo Telefone { get; set; }
        public long IndicadorInscricaoEstadual { get; set; }
    }
}
