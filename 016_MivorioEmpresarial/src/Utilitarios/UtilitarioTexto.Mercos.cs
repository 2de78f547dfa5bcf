using System.Globalization;
using System.Linq;
using System.Text;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Text helpers the sales-force integration (034) uses.</summary>
    public static partial class UtilitarioTexto
    {
        /// <summary>The text without accents (é → e, ç → c); null stays null.</summary>
        public static string RemoverAcentos(string texto)
        {
            if (string.IsNullOrEmpty(texto))
                return texto;
            var decomposto = texto.Normalize(NormalizationForm.FormD);
            var semMarcas = decomposto.Where(c => CharUnicodeInfo.GetUnicodeCategory(c) != UnicodeCategory.NonSpacingMark).ToArray();
            return new string(semMarcas).Normalize(NormalizationForm.FormC);
        }

        /// <summary>14 digits as 00.000.000/0000-00; other text is returned as given.</summary>
        public static string FormatarCnpj(string cnpj)
        {
            return cnpj != null && cnpj.Length == 14 && cnpj.All(char.IsDigit)
                ? $"{cnpj.Substring(0, 2)}.{cnpj.Substring(2, 3)}.{cnpj.Substring(5, 3)}/{cnpj.Substring(8, 4)}-{cnpj.Substring(12, 2)}"
                : cnpj;
        }

        /// <summary>11 digits as 000.000.000-00; other text is returned as given.</summary>
        public static string FormatarCpf(string cpf)
        {
            return cpf != null && cpf.Length == 11 && cpf.All(char.IsDigit)
                ? $"{cpf.Substring(0, 3)}.{cpf.Substring(3, 3)}.{cpf.Substring(6, 3)}-{cpf.Substring(9, 2)}"
                : cpf;
        }
    }
}
