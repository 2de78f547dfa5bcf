/*
 * Checks a state registration number against the rule of a given state code. The text is cut down
 * to its digits, then a switch on the state tests the length and any fixed prefix, computes one or
 * two check digits from weighted sums and compares them with the digits in place. Soma, Dv and
 * Dv11 are the shared weighted-sum and modulo 11 steps; Amapa, Bahia and MinasGerais hold the
 * rules that need more than those. Nothing is kept between calls.
 */
using System;
using System.Linq;

namespace nMivorio.Tools
{
    /// <summary>
    /// The state registration (inscrição estadual) check the registration screens run: "ISENTO" passes; otherwise
    /// the digits must have the state's length and check digits, by each state's published rule.
    /// </summary>
    public static class InscricaoEstadual
    {
        public static bool EhInscricaoEstadualValida(this string inscricao, string uf)
        {
            // A null or blank value for either argument gives false instead of throwing.
            if (string.IsNullOrWhiteSpace(inscricao) || string.IsNullOrWhiteSpace(uf)) return false;
            if (inscricao.Trim().ToUpperInvariant() == "ISENTO") return true;
            // Every non-digit is dropped, so masked and bare numbers check alike; the SP branch
            // reads its leading P from the original text instead.
            var ie = new string(inscricao.Where(char.IsDigit).ToArray());
            if (ie.Length == 0) return false;
            // d holds the digit values with d[0] as the leftmost, which is where every weighted
            // sum starts.
            int[] d = ie.Select(c => c - '0').ToArray();

            switch (uf.Trim().ToUpperInvariant())
            {
                // The first check digit d[11] comes from the first 11 digits; the second, d[12],
                // from the first 12, so it covers the first check digit too.
                case "AC": return ie.Length == 13 && ie.StartsWith("01") && Dv11(d, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2) == d[11] && Dv11(d, 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2) == d[12];
                // The product by 10 taken modulo 11, then modulo 10, turns a result of 10 into 0:
                // a sum of 100 gives 1000 % 11 = 10, so the digit must be 0.
                case "AL": return ie.Length == 9 && ie.StartsWith("24") && Soma(d, 9, 8, 7, 6, 5, 4, 3, 2) * 10 % 11 % 10 == d[8];
                case "AP": return ie.Length == 9 && ie.StartsWith("03") && Amapa(d, long.Parse(ie.Substring(0, 8)));
                case "AM":
                case "CE":
                case "ES":
                case "MA":
                case "MS":
                case "PA":
                case "PB":
                case "PI":
                case "SC":
                case "SE":
                // Worked example: for 123456789 the sum is 1*9+2*8+3*7+4*6+5*5+6*4+7*3+8*2 = 156,
                // and 156 % 11 = 2 gives 11 - 2 = 9, which matches d[8].
                case "TO": return ie.Length == 9 && Dv(Soma(d, 9, 8, 7, 6, 5, 4, 3, 2)) == d[8];
                case "BA": return Bahia(d);
                case "DF": return ie.Length == 13 && ie.StartsWith("07") && Dv11(d, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2) == d[11] && Dv11(d, 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2) == d[12];
                case "GO":
                    if (ie.Length != 9) return false;
                    var restoGo = Soma(d, 9, 8, 7, 6, 5, 4, 3, 2) % 11;
                    var baseGo = long.Parse(ie.Substring(0, 8));
                    // A remainder of 1 gives 1 only when the first eight digits fall in that
                    // range, and 0 otherwise.
                    return (restoGo == 0 ? 0 : restoGo == 1 ? (baseGo >= 10103105 && baseGo <= 10119997 ? 1 : 0) : 11 - restoGo) == d[8];
                case "MG": return ie.Length == 13 && MinasGerais(d);
                case "MT": return ie.Length == 11 && Dv(Soma(d, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2)) == d[10];
                case "PE": return ie.Length == 9 && Dv(Soma(d, 8, 7, 6, 5, 4, 3, 2)) == d[7] && Dv(Soma(d, 9, 8, 7, 6, 5, 4, 3, 2)) == d[8];
                // The first check digit d[8] comes from 8 digits; the second, d[9], from 9 digits,
                // the first check digit included.
                case "PR": return ie.Length == 10 && Dv(Soma(d, 3, 2, 7, 6, 5, 4, 3, 2)) == d[8] && Dv(Soma(d, 4, 3, 2, 7, 6, 5, 4, 3, 2)) == d[9];
                case "RJ": return ie.Length == 8 && Dv(Soma(d, 2, 7, 6, 5, 4, 3, 2)) == d[7];
                case "RN":
                    if (!ie.StartsWith("20") || (ie.Length != 9 && ie.Length != 10)) return false;
                    var somaRn = ie.Length == 9 ? Soma(d, 9, 8, 7, 6, 5, 4, 3, 2) : Soma(d, 10, 9, 8, 7, 6, 5, 4, 3, 2);
                    // The check digit is always the last one, at index 8 or 9 by length.
                    return somaRn * 10 % 11 % 10 == d[ie.Length - 1];
                case "RO":
                    if (ie.Length != 14) return false;
                    var dvRo = 11 - Soma(d, 6, 5, 4, 3, 2, 9, 8, 7, 6, 5, 4, 3, 2) % 11;
                    // 11 less the remainder gives 10 or 11 when the remainder is 1 or 0;
                    // subtracting 10 maps those to 0 and 1.
                    return (dvRo >= 10 ? dvRo - 10 : dvRo) == d[13];
                // Weights rise 1 to 8 and the digit is the plain sum modulo 9, with no
                // subtraction.
                case "RR": return ie.Length == 9 && ie.StartsWith("24") && Soma(d, 1, 2, 3, 4, 5, 6, 7, 8) % 9 == d[8];
                case "RS": return ie.Length == 10 && Dv11(d, 2, 9, 8, 7, 6, 5, 4, 3, 2) == d[9];
                case "SP":
                    // A number written with a leading P is checked at d[8] only; any other SP
                    // number must also pass the second digit at d[11].
                    if (inscricao.Trim().StartsWith("P", StringComparison.OrdinalIgnoreCase))
                        return ie.Length == 12 && Soma(d, 1, 3, 4, 5, 6, 7, 8, 10) % 11 % 10 == d[8];
                    return ie.Length == 12 && Soma(d, 1, 3, 4, 5, 6, 7, 8, 10) % 11 % 10 == d[8] && Soma(d, 3, 2, 10, 9, 8, 7, 6, 5, 4, 3, 2) % 11 % 10 == d[11];
                // Any state code not listed, including misspelled ones, gives false.
                default: return false;
            }
        }

        /// <summary>The digits, from the first, times the weights, summed.</summary>
        private static int Soma(int[] d, params int[] pesos)
        {
            var soma = 0;
            // Only as many digits as weights are read, so passing fewer weights leaves the check
            // digits out; callers test the length first so d is never shorter than the weights.
            for (var i = 0; i < pesos.Length; i++) soma += d[i] * pesos[i];
            return soma;
        }

        /// <summary>Modulo 11: 0 for a remainder of 0 or 1, else 11 less the remainder.</summary>
        private static int Dv(int soma)
        {
            var resto = soma % 11;
            return resto < 2 ? 0 : 11 - resto;
        }

        /// <summary>Modulo 11 where 11 less the remainder turns 0 at 10 or more.</summary>
        private static int Dv11(int[] d, params int[] pesos)
        {
            var dv = 11 - Soma(d, pesos) % 11;
            // Remainders 0 and 1 both give 0 here.
            return dv >= 10 ? 0 : dv;
        }

        private static bool Amapa(int[] d, long numero)
        {
            int p = 0, dvPadrao = 0;
            // Outside both ranges p and dvPadrao stay 0; a remainder equal to p's effect of 0
            // leads to dv 11, which takes dvPadrao.
            if (numero >= 3000001 && numero <= 3017000) { p = 5; dvPadrao = 0; }
            else if (numero >= 3017001 && numero <= 3019022) { p = 9; dvPadrao = 1; }
            var dv = 11 - (p + Soma(d, 9, 8, 7, 6, 5, 4, 3, 2)) % 11;
            return (dv == 10 ? 0 : dv == 11 ? dvPadrao : dv) == d[8];
        }

        private static bool Bahia(int[] d)
        {
            // Old registrations have 8 digits and new ones 9; the digit that picks the modulus is
            // the first for 8 and the second for 9.
            if (d.Length != 8 && d.Length != 9) return false;
            var corpo = d.Length - 2;
            var modulo = (d.Length == 8 ? d[0] : d[1]) is 6 or 7 or 9 ? 11 : 10;
            Func<int, int> digito = soma =>
            {
                var resto = soma % modulo;
                return modulo == 10 ? (resto == 0 ? 0 : 10 - resto) : (resto < 2 ? 0 : 11 - resto);
            };
            var soma2 = 0;
            // The last check digit is computed first, with weights corpo+1 down to 2 (7..2 for 8
            // digits); the other one then adds it at weight 2 to the body at weights corpo+2 down
            // to 3.
            for (var i = 0; i < corpo; i++) soma2 += d[i] * (corpo + 1 - i);
            var dv2 = digito(soma2);
            var soma1 = dv2 * 2;
            for (var i = 0; i < corpo; i++) soma1 += d[i] * (corpo + 2 - i);
            return dv2 == d[d.Length - 1] && digito(soma1) == d[d.Length - 2];
        }

        private static bool MinasGerais(int[] d)
        {
            // A 0 goes after the first three digits, giving 12 digits: d[0..2], 0, d[3..10]; d[11]
            // and d[12] remain the check digits.
            var comZero = d.Take(3).Concat(new[] { 0 }).Concat(d.Skip(3).Take(8)).ToArray();
            var soma = 0;
            for (var i = 0; i < 12; i++)
            {
                var produto = comZero[i] * (i % 2 == 0 ? 1 : 2);
                // Products over 9 count by their digits: 8 * 2 = 16 adds 1 + 6 = 7.
                soma += produto / 10 + produto % 10;
            }
            // The outer modulo turns a remainder of 0 into digit 0 instead of 10.
            var dv1 = (10 - soma % 10) % 10;
            if (dv1 != d[11]) return false;
            // The second check digit weighs the first 12 digits, the first check digit included.
            return Dv(Soma(d, 3, 2, 11, 10, 9, 8, 7, 6, 5, 4, 3, 2)) == d[12];
        }
    }
}
