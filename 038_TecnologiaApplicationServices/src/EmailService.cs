/*
 * Builds MIME messages with MimeKit and sends them over SMTP with MailKit. The obsolete
 * EnviarEmail takes attachment file paths in an ArrayList and returns false on any failure, while
 * EnviarEmailAsync takes an EnvioEmailModel, validates it, connects, strips XOAUTH2, builds the
 * message, authenticates and sends. When a send fails, EnviarEmailAsync retries by calling itself
 * again with the same model, counting attempts on the model, until MaximoDeTentativasEnvio is
 * reached. Validation, the self-signed certificate callback and the OAuth2 removal are shared by
 * both paths.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Linq;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;
using MailKit.Net.Smtp;
using MailKit.Security;
using MimeKit;
using Tecnologia.Application.Exceptions;
using Tecnologia.Application.Models;
using Tecnologia.Infra.Framework.Extensions;
using Tecnologia.Infra.Framework.LifecycleAbstractions;
using Tecnologia.Application.Enums;
using Tecnologia.Application.Interfaces;

namespace Tecnologia.Application.Services
{
    public class EmailService : IEmailService, ITransientDependency
    {
        /// <summary>
        /// Upper bound compared with EnvioEmailModel.TentativasDeEnvio; with a model starting at 0,
        /// a send that keeps failing is tried once plus six retries, seven times in all.
        /// </summary>
        private const int MaximoDeTentativasEnvio = 6;

        private static void MontarAnexosEmail(IEnumerable<ArquivoModel> anexos, Multipart multipart)
        {
            // Reuses the sequence when it is already a read-only collection, otherwise copies it
            // once so the emptiness check and the loop don't enumerate it twice.
            if (!(anexos is IReadOnlyCollection<ArquivoModel> anexosCollection))
            {
                anexosCollection = anexos?.ToList();
            }

            if (anexosCollection == null || !anexosCollection.Any()) return;

            // Null entries are skipped; each remaining attachment is built from its in-memory
            // bytes and encoded as base64 under its own file name.
            foreach (var anexo in anexosCollection.Where(anexo => anexo != null))
            {
                multipart.Add(new MimePart
                {
                    Content = new MimeContent(new System.IO.MemoryStream(anexo.Bytes)),
                    ContentDisposition = new ContentDisposition(ContentDisposition.Attachment),
                    ContentTransferEncoding = ContentEncoding.Base64,
                    FileName = anexo.NomeArquivo
                });
            }
        }

        [System.Obsolete]
        private void MontarAnexosEmail(ArrayList anexos, Multipart multipart)
        {
            if (anexos == null) return;

            foreach (var anexo in anexos)
            {
                multipart.Add(new MimePart
                {
                    Content = new MimeContent(System.IO.File.OpenRead(anexo.ToString())),
                    ContentDisposition = new ContentDisposition(ContentDisposition.Attachment),
                    ContentTransferEncoding = ContentEncoding.Base64,
                    FileName = System.IO.Path.GetFileName(anexo.ToString())
                });
            }
        }

        /// <summary>
        /// Envia email
        /// </summary>
        /// <param name="destinatario">pessoa que será destinada o email</param>
        /// <param name="assunto">titulo do email</param>
        /// <param name="corpoEmail">texto para ser enviado no corpo do email</param>
        /// <param name="anexos">anexos para ser enviado no email</param>
        /// <param name="clientModel">Configurações do client para envio de email</param>
        [System.Obsolete]
        public bool EnviarEmail(string destinatario,
            string assunto,
            string corpoEmail,
            ArrayList anexos,
            EmailSmtpClientModel clientModel)
        {
            try
            {
                // Invalid subject, recipient or SMTP settings return false before any connection
                // is opened.
                if (!InformacoesEmailValido(assunto, destinatario) ||
                    !InformacoesSmtpValido(clientModel))
                {
                    return false;
                }

                using var emailClient = new SmtpClient();

                // Only when the settings flag a self-signed certificate is the default server
                // certificate check replaced.
                if (clientModel.CertificadoAutoAssinado)
                {
                    emailClient.ServerCertificateValidationCallback = CertificadoAutoAssinadoValido;
                }

                // This path knows two modes: Nenhum means no TLS and any other value lets MailKit
                // choose, so STARTTLS is not forced here as it is in ValidaSegurancaEmail.
                var segurancaEmail = clientModel.SegurancaEmail == SegurancaEmailEnum.Nenhum
                    ? SecureSocketOptions.None
                    : SecureSocketOptions.Auto;

                emailClient.Connect(clientModel.Host, clientModel.Porta, segurancaEmail);

                // Called after Connect because the server's authentication mechanisms are only
                // known once connected.
                RemoverOAuth2(emailClient);

                emailClient.Authenticate(clientModel.UsuarioEmail, clientModel.SenhaEmail);
                emailClient.Send(MontarCorpoEmail(destinatario, assunto, corpoEmail, anexos, clientModel));

                emailClient.Disconnect(true);

                return true;

            }
            catch (System.Exception)
            {
                // Every failure, including connection, authentication and send errors, is reported
                // only as false.
                return false;
            }
        }

        [System.Obsolete]
        protected MimeMessage MontarCorpoEmail(string destinatario,
            string assunto,
            string corpoEmail,
            ArrayList anexos,
            EmailSmtpClientModel clientModel)
        {
            var email = new MimeMessage();

            email.From.Add(new MailboxAddress(clientModel.EmailRemetente, clientModel.EmailRemetente));
            email.To.Add(new MailboxAddress(destinatario, destinatario));
            email.Subject = assunto;

            var body = new TextPart(MimeKit.Text.TextFormat.Html)
            {
                Text = corpoEmail
            };

            var multipart = new Multipart("mixed")
            {
                body
            };

            MontarAnexosEmail(anexos, multipart);

            email.Body = multipart;
            return email;
        }

        protected static MimeMessage MontarCorpoEmail(IEnumerable<string> destinatarios,
            IEnumerable<string> copias,
            IEnumerable<string> copiasOcultas,
            string assunto,
            string corpoEmail,
            IEnumerable<ArquivoModel> anexos,
            EmailSmtpClientModel clientModel)
        {
            var email = new MimeMessage();

            // A blank sender name falls back to the sender address as the display name.
            var nome = string.IsNullOrWhiteSpace(clientModel.NomeRemetente)
                ? clientModel.EmailRemetente
                : clientModel.NomeRemetente;

            email.From.Add(new MailboxAddress(nome, clientModel.EmailRemetente));

            // Each address is used as both display name and address.
            foreach (var destinatario in destinatarios) email.To.Add(new MailboxAddress(destinatario, destinatario));
            // Null copy and blind-copy lists are treated as empty.
            foreach (var copia in copias ?? new List<string>()) email.Cc.Add(new MailboxAddress(copia, copia));
            foreach (var copiaOculta in copiasOcultas ?? new List<string>()) email.Bcc.Add(new MailboxAddress(copiaOculta, copiaOculta));

            email.Subject = assunto;

            var body = new TextPart(MimeKit.Text.TextFormat.Html)
            {
                Text = corpoEmail
            };

            // The HTML body is the first part of a multipart/mixed container, and attachments are
            // appended after it.
            var multipart = new Multipart("mixed")
            {
                body
            };

            MontarAnexosEmail(anexos, multipart);

            email.Body = multipart;
            return email;
        }

        public async Task<bool> EnviarEmailAsync(EnvioEmailModel envioEmailModel)
        {
            try
            {
                // Failed validation throws rather than returning false, so the catch below
                // rethrows it to the caller.
                if (!InformacoesEmailValido(envioEmailModel.Assunto, envioEmailModel.Destinatario))
                {
                    throw new InvalidOperationException("Destinatário inválido");
                }

                if (!InformacoesSmtpValido(envioEmailModel.ClientModel))
                {
                    throw new ArgumentException("Configurações SMTP inválidas", nameof(envioEmailModel.ClientModel));
                }

                using var emailClient = new SmtpClient();

                if (envioEmailModel.ClientModel.CertificadoAutoAssinado)
                {
                    emailClient.ServerCertificateValidationCallback = CertificadoAutoAssinadoValido;
                }

                // Unlike the obsolete path, STARTTLS is mapped explicitly here.
                var secureSocketOption = ValidaSegurancaEmail(envioEmailModel.ClientModel.SegurancaEmail);

                await ConnectAsync(envioEmailModel, emailClient, secureSocketOption);

                RemoverOAuth2(emailClient);

                var destinatarios = envioEmailModel.Destinatario.Split(';');

                var email = MontarCorpoEmail(destinatarios,
                    envioEmailModel.Copias,
                    envioEmailModel.CopiasOcultas,
                    envioEmailModel.Assunto,
                    envioEmailModel.CorpoEmail,
                    envioEmailModel.Anexos,
                    envioEmailModel.ClientModel);

                // Authentication happens after the message is built and before sending; its
                // failures are not wrapped and end in the generic branch below.
                await emailClient.AuthenticateAsync(
                    envioEmailModel.ClientModel.UsuarioEmail, envioEmailModel.ClientModel.SenhaEmail);

                await SendAsync(emailClient, email);

                await emailClient.DisconnectAsync(true);

                return true;
            }
            catch (Exception e)
            {
                // Only a failed send is retried; TratarExcecaoEnvioEmail opens a fresh connection
                // through a new EnviarEmailAsync call.
                if (e is EmailNotSentException)
                {
                    return await TratarExcecaoEnvioEmail(envioEmailModel);
                }
                else
                {
                    // These three types are rethrown as new instances carrying the same message;
                    // subclasses such as ArgumentNullException also match the ArgumentException
                    // check and surface as a plain ArgumentException.
                    if (e is InvalidOperationException)
                        throw new InvalidOperationException(e.Message);

                    if (e is EmailAuthFailedException)
                        throw new EmailAuthFailedException(e.Message);

                    if (e is ArgumentException)
                        throw new ArgumentException(e.Message, nameof(envioEmailModel.ClientModel));
                }

                // Any other exception type is reported as false.
                return false;
            }
        }

        /// <summary>
        /// Every connection failure, whatever its cause, is rethrown as EmailAuthFailedException,
        /// so it is propagated to the caller and not retried.
        /// </summary>
        private async Task ConnectAsync(EnvioEmailModel envioEmailModel, SmtpClient emailClient, SecureSocketOptions secureSocketOption)
        {
            try
            {
                await emailClient.ConnectAsync(
                    envioEmailModel.ClientModel.Host,
                    envioEmailModel.ClientModel.Porta,
                    secureSocketOption);
            }
            catch (Exception e)
            {
                throw new EmailAuthFailedException(e.Message);
            }
        }

        private async Task SendAsync(SmtpClient emailClient, MimeMessage email)
        {
            var tarefaDeEnvio = emailClient.SendAsync(email);

            // Awaiting WhenAny on the single task waits for completion without rethrowing its
            // exception, leaving the outcome to be read from IsFaulted.
            await Task.WhenAny(tarefaDeEnvio);

            // On a faulted send the client disconnects before EmailNotSentException is thrown,
            // which is what triggers the retry in EnviarEmailAsync.
            if (tarefaDeEnvio.IsFaulted)
            {
                await emailClient.DisconnectAsync(true);
                throw new EmailNotSentException();
            }
        }

        /// <summary>
        /// STARTTLS maps to StartTls, Nenhum to None, and any other value to Auto.
        /// </summary>
        private SecureSocketOptions ValidaSegurancaEmail(SegurancaEmailEnum segurancaEmail)
        {
            if (segurancaEmail == SegurancaEmailEnum.STARTTLS)
                return SecureSocketOptions.StartTls;
            
            if (segurancaEmail == SegurancaEmailEnum.Nenhum) 
                return SecureSocketOptions.None;
            
            return SecureSocketOptions.Auto;
        }

        /// <summary>
        /// &amp;&amp; binds tighter than ||, so the certificate passes when there are no errors, or
        /// when the errors are exactly chain errors and every chain status is UntrustedRoot; a
        /// chain error combined with a name mismatch fails the equality test.
        /// </summary>
        private static bool CertificadoAutoAssinadoValido(object sender, X509Certificate certificado, X509Chain cadeia, SslPolicyErrors erros) =>
            erros == SslPolicyErrors.None || erros == SslPolicyErrors.RemoteCertificateChainErrors &&
            cadeia.ChainStatus.All(status => status.Status == X509ChainStatusFlags.UntrustedRoot);

        /// <summary>
        /// Removing XOAUTH2 keeps Authenticate with user name and password from selecting the
        /// OAuth2 mechanism.
        /// </summary>
        protected static void RemoverOAuth2(SmtpClient emailClient) => emailClient.AuthenticationMechanisms.Remove("XOAUTH2");

        /// <summary>
        /// Needs a non-empty subject and recipient text accepted by the AreValidEmailAddresses
        /// extension.
        /// </summary>
        protected static bool InformacoesEmailValido(string assunto, string emailCliente) =>
            !string.IsNullOrEmpty(assunto) && emailCliente.AreValidEmailAddresses();

        /// <summary>
        /// Host must be non-empty and the port non-zero; user and password only need to be
        /// non-null, so empty strings pass.
        /// </summary>
        protected static bool InformacoesSmtpValido(EmailSmtpClientModel smtp) =>
            !string.IsNullOrEmpty(smtp.Host) && smtp.Porta != 0 && smtp.UsuarioEmail != null && smtp.SenhaEmail != null;

        /// <summary>
        /// The counter lives on the model, so each recursive call sees the incremented value; once
        /// it reaches 6 the method returns false without trying again.
        /// </summary>
        private async Task<bool> TratarExcecaoEnvioEmail(EnvioEmailModel envioEmailModel)
        {
            if (envioEmailModel.TentativasDeEnvio < MaximoDeTentativasEnvio)
            {
                envioEmailModel.TentativasDeEnvio++;
                return await EnviarEmailAsync(envioEmailModel);
            }

            return false;
        }
    }
}
