/*
 * Builds a MailMessage from the DTO, with sender, one recipient, subject, body and file
 * attachments. It sends the message asynchronously through an SmtpClient set up with the DTO's
 * host, port, SSL flag and credentials. Any exception is caught and turned into a single error on
 * the answer instead of being thrown.
 */
using System;
using System.Net;
using System.Net.Mail;
using System.Threading.Tasks;
using Mivorio.Empresarial.Negocios.Dtos;

namespace Mivorio.Empresarial.Negocios.Servicos
{
    /// <summary>Sends a mail through the sender's SMTP server; a failure comes back as an error of the answer.</summary>
    public class EnviarEmailServico
    {
        public async Task<ServicoResposta> ExecutarAsync(EnviarEmailDto email)
        {
            var resposta = new ServicoResposta();
            try
            {
                // Disposing the message also releases the attachments' open files.
                using (var mensagem = new MailMessage())
                using (var smtp = new SmtpClient(email.Host, email.Porta))
                {
                    // A null display name or subject or body is sent as an empty string.
                    mensagem.From = new MailAddress(email.Remetente, email.NomeRemetente ?? "");
                    mensagem.To.Add(email.Destinatario.Trim());
                    mensagem.Subject = email.Assunto ?? "";
                    mensagem.Body = email.Corpo ?? "";
                    if (email.Anexos != null)
                        foreach (var anexo in email.Anexos)
                            mensagem.Attachments.Add(new Attachment(anexo.CaminhoArquivo));

                    smtp.EnableSsl = email.UsaSsl;
                    // When no SMTP user is given, the sender's address serves as the login.
                    smtp.Credentials = new NetworkCredential(string.IsNullOrWhiteSpace(email.UsuarioSMTP) ? email.Remetente : email.UsuarioSMTP, email.Senha);
                    await smtp.SendMailAsync(mensagem).ConfigureAwait(false);
                }
            }
            catch (Exception ex)
            {
                // Every failure is filed under Destinatario, whatever its cause, so the screen
                // marks the recipient field.
                resposta.Erros.Add(new ServicoErro { NomePropriedade = nameof(EnviarEmailDto.Destinatario), MensagemErro = ex.Message });
            }
            return resposta;
        }
    }
}
