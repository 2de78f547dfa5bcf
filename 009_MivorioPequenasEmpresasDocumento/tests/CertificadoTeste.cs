using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Xml;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;

// The CT-e and MDF-e tests point the library's settings at their stand-ins; Mono loads settings unsafely from two threads.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace MivorioPequenasEmpresasDocumento.Tests
{
    /// <summary>Certificado A1 autoassinado, feito uma vez por execução, para assinar os documentos.</summary>
    internal static class CertificadoTeste
    {
        private static readonly Lazy<X509Certificate2> certificado = new Lazy<X509Certificate2>(() => Criar(false));

        public static X509Certificate2 Certificado => certificado.Value;

        /// <summary>Um A1 malformado: a chave privada não é a da chave pública do certificado, e a assinatura não confere.</summary>
        public static X509Certificate2 ComChaveTrocada() => Criar(true);

        /// <summary>Confere com este certificado cada assinatura do documento; devolve quantas são.</summary>
        public static int Conferir(XmlDocument documento)
        {
            var assinaturas = documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl).Cast<XmlElement>().ToList();
            foreach (var assinatura in assinaturas)
            {
                var signedXml = new SignedXml(documento);
                signedXml.LoadXml(assinatura);
                Xunit.Assert.True(signedXml.CheckSignature(Certificado, true), assinatura.ParentNode.Name);
            }
            return assinaturas.Count;
        }

        private static X509Certificate2 Criar(bool chaveTrocada)
        {
            var random = new SecureRandom();
            var geradorChaves = new RsaKeyPairGenerator();
            geradorChaves.Init(new KeyGenerationParameters(random, 2048));
            var chaves = geradorChaves.GenerateKeyPair();
            var chavePrivada = chaveTrocada ? geradorChaves.GenerateKeyPair().Private : chaves.Private;

            var nome = new X509Name("CN=EMPRESA TESTE LTDA:11222333000181, O=Teste, C=BR");
            var gerador = new X509V3CertificateGenerator();
            gerador.SetSerialNumber(BigInteger.ProbablePrime(64, random));
            gerador.SetIssuerDN(nome);
            gerador.SetSubjectDN(nome);
            gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            gerador.SetNotAfter(DateTime.UtcNow.AddYears(1));
            gerador.SetPublicKey(chaves.Public);
            var bc = gerador.Generate(new Asn1SignatureFactory("SHA256WITHRSA", chaves.Private, random));

            var store = new Pkcs12StoreBuilder().Build();
            store.SetKeyEntry("teste", new AsymmetricKeyEntry(chavePrivada), new[] { new X509CertificateEntry(bc) });
            using (var pfx = new MemoryStream())
            {
                store.Save(pfx, "1234".ToCharArray(), random);
                return new X509Certificate2(pfx.ToArray(), "1234", X509KeyStorageFlags.Exportable);
            }
        }
    }
}
