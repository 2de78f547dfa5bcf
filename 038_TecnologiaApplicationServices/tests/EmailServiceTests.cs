/*
 * Drives EmailService end to end against SmtpLocal, a live SMTP server on a loopback port started
 * per test instance and stopped in Dispose. Envio builds a message with two ';'-separated
 * recipients, one copy and one text attachment, using the server's own credentials and no
 * transport security. The tests cover delivery contents, retry after 451 refusals, the attempt
 * ceiling, recipient validation before connecting, an unreachable server, and STARTTLS with a
 * generated self-signed certificate.
 */
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading.Tasks;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;
using Tecnologia.Application.Enums;
using Tecnologia.Application.Exceptions;
using Tecnologia.Application.Models;
using Xunit;

namespace Tecnologia.Application.Services.Tests
{
    public class EmailServiceTests : IDisposable
    {
        private readonly SmtpLocal _smtp = new SmtpLocal("envio@exemplo.com.br", "segredo");
        private readonly EmailService _servico = new EmailService();

        private EnvioEmailModel Envio(int porta, string destinatario = "ana@exemplo.com.br;bia@exemplo.com.br") =>
            new EnvioEmailModel
            {
                Destinatario = destinatario,
                Copias = new[] { "gerencia@exemplo.com.br" },
                Assunto = "Boleto de dezembro",
                CorpoEmail = "<p>Segue o boleto.</p>",
                Anexos = new[] { new ArquivoModel { NomeArquivo = "boleto.txt", Bytes = Encoding.ASCII.GetBytes("linha digitavel 123") } },
                ClientModel = new EmailSmtpClientModel
                {
                    Host = "127.0.0.1",
                    Porta = porta,
                    SegurancaEmail = SegurancaEmailEnum.Nenhum,
                    UsuarioEmail = "envio@exemplo.com.br",
                    SenhaEmail = "segredo",
                    EmailRemetente = "envio@exemplo.com.br",
                    NomeRemetente = "Financeiro"
                }
            };

        [Fact]
        public async Task EnviaComAnexoAoServidorSmtp()
        {
            // The envelope lists the To addresses split on ';' followed by the copy address, in
            // that order; the attachment travels base64 encoded.
            Assert.True(await _servico.EnviarEmailAsync(Envio(_smtp.Porta)));

            var mensagem = Assert.Single(_smtp.Mensagens);
            Assert.Equal("envio@exemplo.com.br", mensagem.Remetente);
            Assert.Equal(new[] { "ana@exemplo.com.br", "bia@exemplo.com.br", "gerencia@exemplo.com.br" }, mensagem.Destinatarios);
            Assert.Contains("Subject: Boleto de dezembro", mensagem.Conteudo);
            Assert.Contains("boleto.txt", mensagem.Conteudo);
            Assert.Contains(Convert.ToBase64String(Encoding.ASCII.GetBytes("linha digitavel 123")), mensagem.Conteudo);
        }

        [Fact]
        public async Task TentaDeNovoQuandoOServidorRecusaOEnvio()
        {
            // One refusal: the first MAIL gets 451, the retry succeeds, so the server counts two
            // attempts and the model records one retry.
            _smtp.RecusasRestantes = 1;
            var envio = Envio(_smtp.Porta);

            Assert.True(await _servico.EnviarEmailAsync(envio));

            Assert.Equal(2, _smtp.Tentativas);
            Assert.Single(_smtp.Mensagens);
            Assert.Equal(1, envio.TentativasDeEnvio);
        }

        [Fact]
        public async Task DesisteDepoisDoMaximoDeTentativas()
        {
            // More refusals than the service will make: seven MAIL commands, one send plus six
            // retries, then false.
            _smtp.RecusasRestantes = 100;

            Assert.False(await _servico.EnviarEmailAsync(Envio(_smtp.Porta)));

            Assert.Equal(7, _smtp.Tentativas);
            Assert.Empty(_smtp.Mensagens);
        }

        [Fact]
        public async Task DestinatarioInvalidoNaoEnvia()
        {
            // "sem-arroba" has no '@', so validation rejects the whole list before any connection,
            // leaving the server's count at 0.
            var erro = await Assert.ThrowsAsync<InvalidOperationException>(
                () => _servico.EnviarEmailAsync(Envio(_smtp.Porta, "ana@exemplo.com.br;sem-arroba")));

            Assert.Equal("Destinatário inválido", erro.Message);
            Assert.Equal(0, _smtp.Tentativas);
        }

        [Fact]
        public async Task ServidorForaDoArFalhaNaConexao()
        {
            // Binding to port 0 lets the OS choose a free port; stopping the listener at once
            // leaves nothing answering there, so the connect fails.
            var livre = new TcpListener(IPAddress.Loopback, 0);
            livre.Start();
            var porta = ((IPEndPoint)livre.LocalEndpoint).Port;
            livre.Stop();

            await Assert.ThrowsAsync<EmailAuthFailedException>(() => _servico.EnviarEmailAsync(Envio(porta)));
        }

        [Fact]
        public async Task CertificadoAutoAssinadoNaoAceitaOEmitidoPorOutro()
        {
            var envio = Envio(_smtp.Porta);
            // Host is set to "localhost", the name the generated certificates are issued to.
            envio.ClientModel.Host = "localhost";
            envio.ClientModel.SegurancaEmail = SegurancaEmailEnum.STARTTLS;
            envio.ClientModel.CertificadoAutoAssinado = true;

            // Issuer equal to subject: accepted as self-signed, so the message goes through.
            _smtp.Certificado = Certificado("localhost", "localhost");
            Assert.True(await _servico.EnviarEmailAsync(envio));

            // Same subject, different issuer: the connection is refused; the async call throws
            // EmailAuthFailedException while the obsolete sync call returns false, and only the
            // first message ever arrives.
            _smtp.Certificado = Certificado("localhost", "Outra CA");
            await Assert.ThrowsAsync<EmailAuthFailedException>(() => _servico.EnviarEmailAsync(envio));
#pragma warning disable CS0612
            Assert.False(_servico.EnviarEmail(envio.Destinatario, envio.Assunto, envio.CorpoEmail, null, envio.ClientModel));
#pragma warning restore CS0612
            Assert.Single(_smtp.Mensagens);
        }

        /// <summary>
        /// Builds an RSA 2048 certificate for CN=servidor naming CN=emissor as issuer but always
        /// signed with its own key, so the two cases differ only in the issuer name. It goes
        /// through an in-memory PKCS#12 with a password so the X509Certificate2 carries the private
        /// key SslStream needs to act as server.
        /// </summary>
        private static X509Certificate2 Certificado(string servidor, string emissor)
        {
            var random = new SecureRandom();
            var geradorChaves = new RsaKeyPairGenerator();
            geradorChaves.Init(new KeyGenerationParameters(random, 2048));
            var chaves = geradorChaves.GenerateKeyPair();

            var gerador = new X509V3CertificateGenerator();
            gerador.SetSerialNumber(BigInteger.ProbablePrime(64, random));
            gerador.SetIssuerDN(new X509Name("CN=" + emissor));
            gerador.SetSubjectDN(new X509Name("CN=" + servidor));
            // Starting a day earlier makes the certificate valid at once.
            gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            gerador.SetNotAfter(DateTime.UtcNow.AddYears(1));
            gerador.SetPublicKey(chaves.Public);
            var certificado = gerador.Generate(new Asn1SignatureFactory("SHA256WITHRSA", chaves.Private, random));

            var store = new Pkcs12StoreBuilder().Build();
            store.SetKeyEntry("smtp", new AsymmetricKeyEntry(chaves.Private), new[] { new X509CertificateEntry(certificado) });
            using (var pfx = new MemoryStream())
            {
                store.Save(pfx, "1234".ToCharArray(), random);
                return new X509Certificate2(pfx.ToArray(), "1234");
            }
        }

        public void Dispose() => _smtp.Dispose();
    }
}
