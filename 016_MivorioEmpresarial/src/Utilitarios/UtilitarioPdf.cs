namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>PDF content checks.</summary>
    public static class UtilitarioPdf
    {
        /// <summary>True when the bytes start with the PDF signature ("%PDF-").</summary>
        public static bool EhPdf(byte[] conteudo)
        {
            return conteudo != null && conteudo.Length >= 5 && conteudo[0] == '%' && conteudo[1] == 'P' && conteudo[2] == 'D' && conteudo[3] == 'F' && conteudo[4] == '-';
        }
    }
}
