/*
 * Taker as returned, with the same members as Entidades.DTos.Tomador.TomadorDTo. It has no
 * CodigoEstrangeiro and no JSON attributes.
 */
using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Tomador
{
    public class RetornoTomadorDTo
    {
        public string CpfCnpj { get; set; }
        public string RazaoSocial { get; set; }
        public EnderecoTomadorDTo Endereco { get; set; }
        public string Email { get; set; }
        /// <summary>
        /// InscricaoEstadual and InscricaoSuframa are long here but strings in
        /// DTos.Nfse.TomadorDTo, so leading zeros are lost.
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
