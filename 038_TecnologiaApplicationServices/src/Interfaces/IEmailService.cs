/*
 * Declares sending one e-mail either through an obsolete synchronous call with loose arguments and
 * an ArrayList of attachments, or asynchronously from an EnvioEmailModel.
 */
using System.Collections;
using System.Threading.Tasks;
using Tecnologia.Application.Models;

namespace Tecnologia.Application.Interfaces
{
    public interface IEmailService
    {
        [System.Obsolete]
        bool EnviarEmail(string destinatario, string assunto, string corpoEmail, ArrayList anexos,
            EmailSmtpClientModel clientModel);

        Task<bool> EnviarEmailAsync(EnvioEmailModel envioEmailModel);
    }
}
