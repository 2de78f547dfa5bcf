using System.Linq;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Text helpers the screens of 026 call.</summary>
    public static partial class UtilitarioTexto
    {
        /// <summary>True when the text, with or without its mask, is a CNPJ of 14 digits whose two check digits match.</summary>
        public static bool CnpjValido(string cnpj)
        {
            var digitos = RemoverFormatacaoCnpjCpf(cnpj);
            if (digitos.Length != 14 || !digitos.All(char.IsDigit) || digitos.Distinct().Count() == 1)
                return false;
            return DigitoCnpj(digitos, 12) == digitos[12] - '0' && DigitoCnpj(digitos, 13) == digitos[13] - '0';
        }

        /// <summary>
        /// The text without accents and without the characters that are neither letters, digits nor spaces, but
        /// for the ones given (the notes written to fiscal documents); null stays null.
        /// </summary>
        public static string RemoverAcentos(string texto, params char[] caracteresPermitidos)
        {
            var semAcentos = RemoverAcentos(texto);
            if (semAcentos == null)
                return null;
            var permitidos = caracteresPermitidos ?? new char[0];
            return new string(semAcentos.Where(x => char.IsLetterOrDigit(x) || char.IsWhiteSpace(x) || permitidos.Contains(x)).ToArray());
        }

        /// <summary>The text without its digits.</summary>
        public static string RemoverNumeros(string texto)
        {
            return texto == null ? null : new string(texto.Where(x => !char.IsDigit(x)).ToArray());
        }

        private static int DigitoCnpj(string digitos, int posicao)
        {
            // Weights run 2..9 from the right, starting over after 9.
            var soma = 0;
            for (int i = posicao - 1, peso = 2; i >= 0; i--, peso = peso == 9 ? 2 : peso + 1)
                soma += (digitos[i] - '0') * peso;
            var resto = soma % 11;
            return resto < 2 ? 0 : 11 - resto;
        }
    }
}
