/*
 * Runs an SMTP endpoint in the test process: the constructor starts the listener and a background
 * accept loop, and each connection gets its own task running a line-by-line command loop. Per
 * connection it tracks login and the open transaction. RecusasRestantes, Tentativas and Mensagens
 * are shared by all connections, hence the Interlocked calls and the lock.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;
using System.Threading.Tasks;

namespace Tecnologia.Application.Services.Tests
{
    /// <summary>
    /// Small SMTP server on 127.0.0.1 (free port) for the tests: EHLO, AUTH PLAIN/LOGIN against one
    /// user, MAIL/RCPT/DATA/RSET/NOOP/QUIT, and STARTTLS with Certificado when one is set. The first
    /// RecusasRestantes MAIL commands get a 451 answer; accepted messages are kept with their envelope.
    /// </summary>
    public sealed class SmtpLocal : IDisposable
    {
        /// <summary>
        /// One accepted transaction: MAIL sender, RCPT addresses in arrival order, and the DATA
        /// text with dot-stuffing removed.
        /// </summary>
        public class Mensagem
        {
            public string Remetente;
            public List<string> Destinatarios = new List<string>();
            public string Conteudo;
        }

        /// <summary>
        /// Port 0 lets the OS pick a free port; Porta reads the one chosen.
        /// </summary>
        private readonly TcpListener _listener = new TcpListener(IPAddress.Loopback, 0);
        private readonly string _usuario;
        private readonly string _senha;

        public SmtpLocal(string usuario, string senha)
        {
            _usuario = usuario;
            _senha = senha;
            _listener.Start();
            // Not awaited: the loop runs until Dispose stops the listener.
            Task.Run(AceitarAsync);
        }

        public int Porta => ((IPEndPoint)_listener.LocalEndpoint).Port;

        /// <summary>
        /// Decremented on each authenticated MAIL; refused while the result is 0 or more. With 1:
        /// first MAIL drops it to 0 and gets 451, the second to -1 and is accepted.
        /// </summary>
        public int RecusasRestantes;

        public X509Certificate2 Certificado;

        /// <summary>
        /// Counts every MAIL command, including refused ones and ones sent before login.
        /// </summary>
        public int Tentativas;

        public List<Mensagem> Mensagens { get; } = new List<Mensagem>();

        private async Task AceitarAsync()
        {
            while (true)
            {
                TcpClient cliente;
                try
                {
                    cliente = await _listener.AcceptTcpClientAsync();
                }
                catch (Exception)
                {
                    // Stopping the listener makes the pending accept throw, which ends the loop.
                    return;
                }

                _ = Task.Run(() => Atender(cliente));
            }
        }

        private void Atender(TcpClient cliente)
        {
            using (cliente)
            using (var stream = cliente.GetStream())
            {
                var leitor = new StreamReader(stream, Encoding.ASCII);
                // CRLF line endings as SMTP requires; AutoFlush sends each reply at once.
                var escritor = new StreamWriter(stream, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
                var autenticado = false;
                Mensagem atual = null;

                escritor.WriteLine("220 127.0.0.1 SMTP pronto");
                string linha;
                while ((linha = leitor.ReadLine()) != null)
                {
                    var comando = linha.Split(' ')[0].ToUpperInvariant();
                    var argumento = linha.Length > comando.Length ? linha.Substring(comando.Length + 1) : "";

                    switch (comando)
                    {
                        case "EHLO":
                        case "HELO":
                            escritor.WriteLine("250-127.0.0.1");
                            // STARTTLS is offered only with a certificate set and not again once
                            // the reader sits on an SslStream.
                            if (Certificado != null && !(leitor.BaseStream is SslStream))
                                escritor.WriteLine("250-STARTTLS");
                            escritor.WriteLine("250 AUTH PLAIN LOGIN");
                            break;
                        case "AUTH":
                            // Each AUTH replaces the flag, so a failed attempt also logs the
                            // connection out.
                            autenticado = Autenticar(argumento, leitor, escritor);
                            escritor.WriteLine(autenticado ? "235 2.7.0 autenticado" : "535 5.7.8 credenciais invalidas");
                            break;
                        case "MAIL":
                            Interlocked.Increment(ref Tentativas);
                            // Login is checked before refusals, so an unauthenticated MAIL does
                            // not use up a refusal.
                            if (!autenticado)
                                escritor.WriteLine("530 5.7.0 autenticacao exigida");
                            else if (Interlocked.Decrement(ref RecusasRestantes) >= 0)
                                escritor.WriteLine("451 4.3.0 tente novamente");
                            else
                            {
                                atual = new Mensagem { Remetente = Endereco(argumento) };
                                escritor.WriteLine("250 2.1.0 ok");
                            }
                            break;
                        case "RCPT":
                            if (atual == null)
                            {
                                escritor.WriteLine("503 5.5.1 MAIL primeiro");
                                break;
                            }
                            atual.Destinatarios.Add(Endereco(argumento));
                            escritor.WriteLine("250 2.1.5 ok");
                            break;
                        case "DATA":
                            if (atual == null || atual.Destinatarios.Count == 0)
                            {
                                escritor.WriteLine("503 5.5.1 sem destinatarios");
                                break;
                            }
                            escritor.WriteLine("354 envie a mensagem");
                            var conteudo = new StringBuilder();
                            // Reads until a line holding only ".", or until the connection closes;
                            // a leading doubled dot loses one dot, undoing the client's
                            // dot-stuffing.
                            while ((linha = leitor.ReadLine()) != null && linha != ".")
                                conteudo.AppendLine(linha.StartsWith("..") ? linha.Substring(1) : linha);
                            atual.Conteudo = conteudo.ToString();
                            // Handlers of different connections can add at the same time.
                            lock (Mensagens) Mensagens.Add(atual);
                            // Cleared so the next message needs a fresh MAIL.
                            atual = null;
                            escritor.WriteLine("250 2.0.0 aceita");
                            break;
                        case "STARTTLS":
                            escritor.WriteLine("220 2.0.0 pronto para TLS");
                            var tls = new SslStream(stream);
                            // Synchronous server handshake with Certificado; the client decides
                            // whether to trust it, and later commands use the new reader and
                            // writer.
                            tls.AuthenticateAsServer(Certificado);
                            leitor = new StreamReader(tls, Encoding.ASCII);
                            escritor = new StreamWriter(tls, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true };
                            break;
                        case "RSET":
                            atual = null;
                            escritor.WriteLine("250 2.0.0 ok");
                            break;
                        case "NOOP":
                            escritor.WriteLine("250 2.0.0 ok");
                            break;
                        case "QUIT":
                            escritor.WriteLine("221 2.0.0 tchau");
                            return;
                        default:
                            escritor.WriteLine("502 5.5.2 comando desconhecido");
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Supports PLAIN and LOGIN; any other mechanism fails. Credentials may come inline with
        /// AUTH or in answer to 334 prompts.
        /// </summary>
        private bool Autenticar(string argumento, StreamReader leitor, StreamWriter escritor)
        {
            var partes = argumento.Split(' ');
            var mecanismo = partes[0].ToUpperInvariant();

            if (mecanismo == "PLAIN")
            {
                var resposta = partes.Length > 1 ? partes[1] : Pedir("", leitor, escritor);
                // PLAIN decodes to authorization id, user and password separated by NUL; all three
                // fields must be present and the last two must match.
                var campos = Encoding.UTF8.GetString(Convert.FromBase64String(resposta)).Split('\0');
                return campos.Length == 3 && campos[1] == _usuario && campos[2] == _senha;
            }

            if (mecanismo == "LOGIN")
            {
                var usuario = partes.Length > 1 ? partes[1] : Pedir("VXNlcm5hbWU6", leitor, escritor);
                // The password is always asked for separately, even when the user name came
                // inline.
                var senha = Pedir("UGFzc3dvcmQ6", leitor, escritor);
                return Decodificar(usuario) == _usuario && Decodificar(senha) == _senha;
            }

            return false;
        }

        /// <summary>
        /// Sends a 334 prompt carrying the challenge and returns the client's next line.
        /// </summary>
        private static string Pedir(string desafio, StreamReader leitor, StreamWriter escritor)
        {
            escritor.WriteLine("334 " + desafio);
            return leitor.ReadLine();
        }

        private static string Decodificar(string base64) => Encoding.UTF8.GetString(Convert.FromBase64String(base64));

        private static string Endereco(string argumento)
        {
            var inicio = argumento.IndexOf('<');
            var fim = argumento.IndexOf('>');
            return inicio >= 0 && fim > inicio ? argumento.Substring(inicio + 1, fim - inicio - 1) : argumento;
        }

        public void Dispose() => _listener.Stop();
    }
}
