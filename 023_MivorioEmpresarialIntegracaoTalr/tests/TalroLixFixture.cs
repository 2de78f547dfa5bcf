using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.IntegracaoTalroLix;
using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;
using SerproTalroLixApi;
using Xunit;

namespace MivorioEmpresarialIntegracaoTalr.Tests
{
    /// <summary>
    /// The stand-in of the government gateway (both hosts pointed at it through ApiSerPro's settings),
    /// the shop's credentials and certificate, and the tests' own schema in the local PostgreSQL test
    /// database (stubs/ADODB/testdb-setup.sh) reached through the App.config "Empresarial" entry.
    /// </summary>
    public sealed class TalroLixFixture : IDisposable
    {
        public const string Esquema = "mivorio_talrolix_testes";
        public const string ConsumerKey = "loja-franca-01";
        public const string ConsumerSecret = "segredo-da-loja";

        public SerproTalroLixApiServer Gateway { get; }
        public X509Certificate2 Certificado { get; }

        public TalroLixFixture()
        {
            Gateway = new SerproTalroLixApiServer(ConsumerKey, ConsumerSecret);
            ApiSerPro.UrlGateway = ApiSerPro.UrlApiGateway = Gateway.BaseUrl.TrimEnd('/');
            Certificado = CriarCertificado();

            using (var contexto = new BancoContexto())
            {
                contexto.ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
                contexto.ExecutarComando($"CREATE SCHEMA {Esquema}");
                contexto.ExecutarComando(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")));
            }
        }

        public ApiSerPro CriarApi(bool utilizaSerpro = true, string consumerSecret = ConsumerSecret) =>
            new ApiSerPro(new Empresa { Codigo = 1, CodigoFilial = 1, ConsumerKey = ConsumerKey, ConsumerSecret = consumerSecret, AmbienteTrabalho = AmbienteTrabalho.Homologacao }, Certificado, utilizaSerpro);

        public void ExecutarComando(string comando)
        {
            using (var contexto = new BancoContexto())
                contexto.ExecutarComando(comando);
        }

        public T Consultar<T>(string consulta)
        {
            using (var contexto = new BancoContexto())
                return contexto.ExecutarComando<T>(consulta).FirstOrDefault();
        }

        /// <summary>A self-signed certificate of the shop (only its public part goes into the message).</summary>
        private static X509Certificate2 CriarCertificado()
        {
            var geradorChaves = new RsaKeyPairGenerator();
            geradorChaves.Init(new KeyGenerationParameters(new SecureRandom(), 2048));
            var chaves = geradorChaves.GenerateKeyPair();
            var gerador = new X509V3CertificateGenerator();
            var nome = new X509Name("CN=LOJA FRANCA TESTE:12345678000195");
            gerador.SetSerialNumber(BigInteger.One);
            gerador.SetIssuerDN(nome);
            gerador.SetSubjectDN(nome);
            gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            gerador.SetNotAfter(DateTime.UtcNow.AddYears(1));
            gerador.SetPublicKey(chaves.Public);
            var certificado = gerador.Generate(new Asn1SignatureFactory("SHA256WithRSA", chaves.Private));
            return new X509Certificate2(certificado.GetEncoded());
        }

        public void Dispose()
        {
            Gateway.Dispose();
            ExecutarComando($"DROP SCHEMA IF EXISTS {Esquema} CASCADE");
        }
    }

    /// <summary>
    /// The jobs tell the user of their errors with MessageBox.Show; while this is alive each box the
    /// test thread opens is read and closed (the WinForms timer ticks inside the box's modal loop), so
    /// a test sees what the user would see and never waits on a box.
    /// </summary>
    public sealed class CaixasDeMensagem : IDisposable
    {
        public List<(string Titulo, string Texto)> Mostradas { get; } = new List<(string, string)>();
        private readonly Timer _timer = new Timer { Interval = 20 };

        public CaixasDeMensagem()
        {
            _timer.Tick += (s, e) =>
            {
                foreach (var caixa in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToArray())
                {
                    var texto = caixa.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic)?.GetValue(caixa) as string;
                    Mostradas.Add((caixa.Text, texto));
                    caixa.Close();
                }
            };
            _timer.Start();
        }

        public void Dispose()
        {
            _timer.Stop();
            _timer.Dispose();
        }
    }

    [CollectionDefinition(Nome)]
    public class TalroLixColecao : ICollectionFixture<TalroLixFixture>
    {
        public const string Nome = "TalroLix";
    }
}
