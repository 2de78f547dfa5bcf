using IntegradorTerceiroDocFiscal.DTos.Nfse;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// Company as the service returns it; properties without JsonProperty rely on Newtonsoft's
    /// case-insensitive name matching.
    /// </summary>
    public class ConsultaEmpresaRetornoDTo
    {
        public EnderecoDTo Endereco { get; set; }
        public TelefoneDTo Telefone { get; set; }
        public LogotipoDTo Logotipo { get; set; }
        public NfseEmpresaDTo Nfse { get; set; }
        public NfeDTo Nfe { get; set; }
        public NfceDTo Nfce { get; set; }
        public bool IncentivoFiscal { get; set; }
        public bool IncentivadorCultural { get; set; }
        public string Id { get; set; }
        public string CpfCnpj { get; set; }
        public string InscricaoEstadual { get; set; }
        /// <summary>
        /// Numeric here, while EmpresaDTo sends it as text.
        /// </summary>
        public long InscricaoMunicipal { get; set; }
        public string RazaoSocial { get; set; }
        public bool SimplesNacional { get; set; }
        public long RegimeTributario { get; set; }
        public long regimeTributarioEspecial { get; set; }
        public string email { get; set; }
        public string certificado { get; set; }
        public DateTimeOffset createdAt { get; set; }
        public DateTimeOffset updatedAt { get; set; }
        public string nomeFantasia { get; set; }
    }
}
