using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace nMivorio.Tools
{
    /// <summary>
    /// Fixed-width fields of bank files and the FEBRABAN check digits of bank slips and utility bills.
    /// </summary>
    public static class Utilidades
    {
        /// <summary>
        /// Pads a value to tamanho characters: on the left unless preencherADireita, with '0' unless
        /// preencherComBrancos; longer values keep their first tamanho characters. Fractional numbers
        /// are written in cents without separator (12.5 gives "1250"); text loses its accents and
        /// goes to upper case, as the bank layouts ask.
        /// </summary>
        public static string Preencher(object campo, int tamanho, bool preencherADireita = false, bool preencherComBrancos = false)
        {
            string texto;
            if (campo is float || campo is double || campo is decimal)
                texto = ((long)Math.Round(Convert.ToDecimal(campo) * 100m, MidpointRounding.ToEven)).ToString(CultureInfo.InvariantCulture);
            else if (campo == null || campo is DBNull)
                texto = string.Empty;
            else if (campo is string)
                texto = ((string)campo).RemoveAcentos().ToUpper();
            else
                texto = Convert.ToString(campo, CultureInfo.InvariantCulture);

            if (texto.Length > tamanho) texto = texto.Substring(0, tamanho);
            char preenchimento = preencherComBrancos ? ' ' : '0';
            return preencherADireita ? texto.PadRight(tamanho, preenchimento) : texto.PadLeft(tamanho, preenchimento);
        }

        /// <summary>The field's new value: valor padded to tamanho as the other Preencher does (the field's current value is replaced).</summary>
        public static string Preencher(string campoAtual, object valor, int tamanho, bool preencherADireita, bool preencherComBrancos)
        {
            return Preencher(valor, tamanho, preencherADireita, preencherComBrancos);
        }

        /// <summary>Modulo 10 digit: weights 2,1,2... from the right, digit sums of products, 10 - remainder (10 gives 0).</summary>
        public static int Mod10(string numero)
        {
            int soma = 0, peso = 2;
            for (int i = numero.Length - 1; i >= 0; i--)
            {
                int produto = (numero[i] - '0') * peso;
                soma += produto / 10 + produto % 10;
                peso = peso == 2 ? 1 : 2;
            }
            int digito = 10 - soma % 10;
            return digito == 10 ? 0 : digito;
        }

        /// <summary>
        /// Modulo 11 digit of utility bills: weights 2..pesoMaximo from the right, restarting at 2;
        /// remainder 0 or 1 gives 0, otherwise 11 - remainder.
        /// </summary>
        public static int Mod11(string numero, int pesoMaximo)
        {
            int resto = SomaMod11(numero, pesoMaximo) % 11;
            return resto <= 1 ? 0 : 11 - resto;
        }

        /// <summary>
        /// Checks a bank slip's 47-digit typed line: the Mod10 digit of each of the three fields and
        /// the barcode's general digit (Mod11, weights 2..9, 0, 10 and 11 giving 1). Other characters
        /// than digits are ignored.
        /// </summary>
        public static bool ValidarLinhaDigitavel(string linhaDigitavel)
        {
            var d = new string((linhaDigitavel ?? string.Empty).Where(char.IsDigit).ToArray());
            if (d.Length != 47) return false;
            if (Mod10(d.Substring(0, 9)) != d[9] - '0') return false;
            if (Mod10(d.Substring(10, 10)) != d[20] - '0') return false;
            if (Mod10(d.Substring(21, 10)) != d[31] - '0') return false;

            var semDigito = d.Substring(0, 4) + d.Substring(33, 14) + d.Substring(4, 5) + d.Substring(10, 10) + d.Substring(21, 10);
            int geral = 11 - SomaMod11(semDigito, 9) % 11;
            if (geral == 0 || geral == 10 || geral == 11) geral = 1;
            return geral == d[32] - '0';
        }

        /// <summary>True when the value (as an integer) is one of the list's.</summary>
        public static bool estaContido(object valor, IEnumerable<int> lista)
        {
            return valor != null && !(valor is DBNull) && lista.Contains(Convert.ToInt32(valor));
        }

        /// <summary>
        /// Checks a slip's barcode (44 digits: the bank's general digit at position 5, or a utility bill's at position 4) or its
        /// typed line (47 digits of a bank slip, 48 of a utility bill). Other characters than digits are ignored.
        /// </summary>
        public static bool ValidarCodigoBarras(string codigoBarras)
        {
            var d = new string((codigoBarras ?? string.Empty).Where(char.IsDigit).ToArray());
            if (d.Length == 47) return ValidarLinhaDigitavel(d);
            if (d.Length == 48) return Enumerable.Range(0, 4).All(b => DigitoConcessionaria(d[2], d.Substring(b * 12, 11)) == d[b * 12 + 11] - '0');
            if (d.Length != 44) return false;
            return DigitoEsperado(d) == d[d[0] == '8' ? 3 : 4] - '0';
        }

        /// <summary>The barcode's expected general digit, as a line to show under the invalid-barcode message; empty when the length is wrong.</summary>
        public static string VerificarDigito(string codigoBarras)
        {
            var d = new string((codigoBarras ?? string.Empty).Where(char.IsDigit).ToArray());
            if (d.Length == 47) d = d.Substring(0, 4) + d.Substring(32, 15) + d.Substring(4, 5) + d.Substring(10, 10) + d.Substring(21, 10);
            else if (d.Length == 48) d = d.Substring(0, 11) + d.Substring(12, 11) + d.Substring(24, 11) + d.Substring(36, 11);
            if (d.Length != 44) return "O código deve ter 44, 47 ou 48 dígitos.";
            return $"Dígito verificador esperado: {DigitoEsperado(d)}";
        }

        private static int DigitoEsperado(string barras)
        {
            if (barras[0] == '8')
                return DigitoConcessionaria(barras[2], barras.Substring(0, 3) + barras.Substring(4));
            int geral = 11 - SomaMod11(barras.Substring(0, 4) + barras.Substring(5), 9) % 11;
            return geral == 0 || geral == 10 || geral == 11 ? 1 : geral;
        }

        private static int DigitoConcessionaria(char identificadorValor, string numero)
        {
            return identificadorValor == '6' || identificadorValor == '7' ? Mod10(numero) : Mod11(numero, 9);
        }

        private static int SomaMod11(string numero, int pesoMaximo)
        {
            int soma = 0, peso = 2;
            for (int i = numero.Length - 1; i >= 0; i--)
            {
                soma += (numero[i] - '0') * peso;
                peso = peso >= pesoMaximo ? 2 : peso + 1;
            }
            return soma;
        }
    }
}
