/*
 * Carries the issuer's identifiers, contact data and address as settable properties; Endereco
 * starts as an empty instance.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    /// <summary>O prestador (emitente) da NFS-e.</summary>
    public class Prestador
    {
        public string CPFCNPJ { get; set; }
        /// <summary>Inscrição municipal.</summary>
        public string IM { get; set; }
        public string CCM { get; set; }
        public string CMC { get; set; }
        public int InscricaoMobiliaria { get; set; }
        public string RazaoSocial { get; set; }
        public string NomeFantasia { get; set; }
        public string Email { get; set; }
        public string telefoneDDD { get; set; }
        public string telefone { get; set; }
        /// <summary>
        /// Separate from Endereco.CodigoMunicipio; nothing here keeps the two in step, and both
        /// read 0 until set.
        /// </summary>
        public int CodigoMunicipio { get; set; }
        public int CodigoPais { get; set; }
        public int CodigoSiafi { get; set; }
        public Endereco Endereco { get; set; } = new Endereco();
    }
}
