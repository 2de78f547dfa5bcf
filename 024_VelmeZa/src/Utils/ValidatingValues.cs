using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;

namespace VelmeZa.Utils
{

    /// <summary>
    /// Classe estática para validação de valores.
    /// </summary>
    public static class ValidatingValues
    {

        /// <summary>
        /// Regex para validar o formato do e-mail.
        /// </summary>
        private static readonly Regex _emailRegex = new Regex(@"^[a-zA-Z0-9._%+-]+@[a-zA-Z0-9.-]+\.[a-zA-Z]{2,}$", RegexOptions.Compiled);

        /// <summary>
        /// Verifica se o objeto é nulo ou possui um valor.
        /// </summary>
        /// <param name="obj">Objeto.</param>
        /// <returns>True se o valor existir e False caso contrário.</returns>
        public static bool ExistingValue(object obj)
        {
            if (obj == null) return false;
            if (obj is string str) return ExistingValue(str);
            return true;
        }

        /// <summary>
        /// Verifica se o texto é nulo ou possui um valor.
        /// </summary>
        /// <param name="data">Texto.</param>
        /// <returns>True se o valor existir e False caso contrário.</returns>
        public static bool ExistingValue(string data) => !string.IsNullOrWhiteSpace(data);

        /// <summary>
        /// Extrai de um documento os apenas os numeros removendo formatação.
        /// </summary>
        /// <param name="data">Valor sem formatação</param>
        public static string ExtractNumbers(string data)
        {
            // Null or blank input returns an empty string, never null.
            if (!ExistingValue(data)) return string.Empty;
            // Keeps digits only, so "12.345.678/0001-90" becomes "12345678000190".
            return new string(data.Where(char.IsDigit).ToArray());
        }

        /// <summary>
        /// Obtém a descrição de um enum.
        /// </summary>
        /// <param name="value">Enum.</param>
        /// <returns>Descrição do enum.</returns>
        public static string GetDescription(this System.Enum value) => value.GetType().GetMember(value.ToString())[0].GetCustomAttribute<DescriptionAttribute>()?.Description ?? value.ToString();

        /// <summary>
        /// Obtém o tipo do arquivo.
        /// </summary>
        /// <param name="arquivo">Arquivo.</param>
        /// <returns>Tipo do arquivo.</returns>
        public static string IdentifyFileType(byte[] arquivo)
        {
            // Null yields null. Any non-null array, even an empty one, falls through to the switch
            // and returns "txt".
            if (!ExistingValue(arquivo))
                return null;

            const int firstCaracters = 4;

            // Only the first four bytes are read, joined as space-separated hex, for example "25
            // 50 44 46". Shorter arrays give a shorter string.
            var bytes = arquivo.Take(firstCaracters).ToArray();
            var hex = System.BitConverter.ToString(bytes).Replace("-", " ");

            switch (hex)
            {
                case var _ when hex.StartsWith("25 50 44 46"): return "pdf";
                case var _ when hex.StartsWith("3C 3F 78 6D"): return "xml";
                case var _ when hex.StartsWith("50 4B 03 04"): return "zip";
                case var _ when hex.StartsWith("89 50 4E 47"): return "png";
                case var _ when hex.StartsWith("FF D8 FF"): return "jpeg";
                // Anything not matched is reported as "txt", not rejected.
                default: return "txt";
            }
        }

        /// <summary>
        /// Verifica se o valor informado é CPF ou CNPJ.
        /// </summary>
        /// <param name="data">Documento.</param>
        /// <returns>True - Valor é um documento. False - Valor não é um documento.</returns>
        public static bool IsCpfOrCnpj(string data)
        {
            if (!ExistingValue(data)) return false;

            string documento = ExtractNumbers(data);
            // Checks only the digit count (11 or 14). Check digits are not verified.
            return documento.Length == 11 || documento.Length == 14;
        }

        /// <summary>
        /// Verifica se o e-mail informado possui formato válido.
        /// </summary>
        /// <param name="email">E-mail.</param>
        /// <returns>True - E-mail válido. False - E-mail inválido.</returns>
        public static bool IsValidEmail(string email)
        {
            if (!ExistingValue(email)) return false;

            return _emailRegex.IsMatch(email);
        }


    }
}
