using System.Collections.Generic;

namespace Mivorio.Empresarial.Negocios.Dtos
{
    /// <summary>One mail the e-mail service sends: the message, its attachments and the sender's SMTP account.</summary>
    public class EnviarEmailDto
    {
        public string Assunto { get; set; }
        public string Corpo { get; set; }
        /// <summary>The recipient's address (one address: the screens split their lists and send one by one).</summary>
        public string Destinatario { get; set; }
        public string Remetente { get; set; }
        public string NomeRemetente { get; set; }
        public List<AnexoDto> Anexos { get; set; } = new List<AnexoDto>();
        public string Host { get; set; }
        public int Porta { get; set; }
        public bool UsaSsl { get; set; }
        /// <summary>The SMTP login; the sender's address when none is given.</summary>
        public string UsuarioSMTP { get; set; }
        public string Senha { get; set; }
    }

    /// <summary>A file attached to a mail, by its path.</summary>
    public class AnexoDto
    {
        public AnexoDto(string caminhoArquivo)
        {
            CaminhoArquivo = caminhoArquivo;
        }

        public string CaminhoArquivo { get; set; }
    }
}
