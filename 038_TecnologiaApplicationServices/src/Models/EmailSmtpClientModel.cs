/*
 * Carries the SMTP settings for one send: host and port, connection security, whether a
 * self-signed server certificate is accepted, login user and password, and sender address and
 * display name.
 */
using Tecnologia.Application.Enums;

namespace Tecnologia.Application.Models
{
    public class EmailSmtpClientModel
    {
        public string Host { get; set; }

        public int Porta { get; set; }

        public SegurancaEmailEnum SegurancaEmail { get; set; }

        public bool CertificadoAutoAssinado { get; set; }

        public string UsuarioEmail { get; set; }

        public string SenhaEmail { get; set; }

        public string EmailRemetente { get; set; }

        public string NomeRemetente { get; set; }
    }
}
