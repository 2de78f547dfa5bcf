using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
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
            _smtp.RecusasRestantes = 100;

            Assert.False(await _servico.EnviarEmailAsync(Envio(_smtp.Porta)));

            Assert.Equal(7, _smtp.Tentativas);
            Assert.Empty(_smtp.Mensagens);
        }

        [Fact]
        public async Task DestinatarioInvalidoNaoEnvia()
        {
            var erro = await Assert.ThrowsAsync<InvalidOperationException>(
                () => _servico.EnviarEmailAsync(Envio(_smtp.Porta, "ana@exemplo.com.br;sem-arroba")));

            Assert.Equal("Destinatário inválido", erro.Message);
            Assert.Equal(0, _smtp.Tentativas);
        }

        [Fact]
        public async Task ServidorForaDoArFalhaNaConexao()
        {
            var livre = new TcpListener(IPAddress.Loopback, 0);
            livre.Start();
            var porta = ((IPEndPoint)livre.LocalEndpoint).Port;
            livre.Stop();

            await Assert.ThrowsAsync<EmailAuthFailedException>(() => _servico.EnviarEmailAsync(Envio(porta)));
        }

        public void Dispose() => _smtp.Dispose();
    }
}
