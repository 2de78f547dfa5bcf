/*
 * Pairs an attachment's file name with its raw content bytes.
 */
namespace Tecnologia.Application.Models
{
    public class ArquivoModel
    {
        public string NomeArquivo { get; set; }

        public byte[] Bytes { get; set; }
    }
}
