/*
 * Request body that ApiNfse.Consultar posts to /nfse/consultar. No property has a JsonProperty
 * attribute, so Newtonsoft writes every key with its C# name, including Senha, SenhaCertificado
 * and Certificado, which travel in the JSON body.
 */
using Mivorio.Empresarial.IntegracaoNfse.Entidades.Consultar;
using Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao;
using System;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades
{
    public class ConsultarRps
    {
            public EntidadeNfse Prestador { get; set; }

            public DateTime Data { get; set; }

            public string Protocolo { get; set; }

            public IdentificacaoRps IdentificacaoRps { get; set; }

            public string Senha { get; set; }

            public string Email { get; set; }

            public string SenhaCertificado { get; set; }

            public string InscricaoMobiliaria { get; set; }

            public int NumeroLote { get; set; }

            public string CodigoIbgeCidade { get; set; }

            public bool Homologacao { get; set; }

            public string Certificado { get; set; }

    }
}
