/*
 * Gathers everything one send needs: recipients, copy and blind copy lists, subject, body,
 * attachments, SMTP settings, and TentativasDeEnvio, a retry count that EmailService advances (one
 * refusal leaves it at 1).
 */
using System.Collections.Generic;

namespace Tecnologia.Application.Models
{
    public class EnvioEmailModel
    {
        /// <summary>
        /// One or more addresses separated by ';'.
        /// </summary>
        public string Destinatario { get; set; }

        public IEnumerable<string> Copias { get; set; }

        public IEnumerable<string> CopiasOcultas { get; set; }

        public string Assunto { get; set; }

        public string CorpoEmail { get; set; }

        public IEnumerable<ArquivoModel> Anexos { get; set; }

        public EmailSmtpClientModel ClientModel { get; set; }

        public int TentativasDeEnvio { get; set; }
    }
}
