using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Text and value helpers shared by the services.</summary>
    public static partial class UtilitarioTexto
    {
        /// <summary>
        /// Splits valor in proportion to the weights, each share rounded to casasDecimais. With
        /// ajustarDiferenca the rounding difference goes to the last share with weight, so the shares
        /// add up to valor. Weights that add up to zero split valor in equal shares when
        /// dividirSemPeso is set, else give zero shares.
        /// </summary>
        public static List<decimal> DistribuirProporcionalmente(this decimal valor, IEnumerable<decimal> pesos, bool ajustarDiferenca, int casasDecimais = 2, bool dividirSemPeso = true)
        {
            var lista = pesos.ToList();
            var soma = lista.Sum();
            List<decimal> partes;

            if (soma == 0)
                partes = lista.Select(x => dividirSemPeso ? Math.Round(valor / lista.Count, casasDecimais) : 0m).ToList();
            else
                partes = lista.Select(x => Math.Round(valor * x / soma, casasDecimais)).ToList();

            if (ajustarDiferenca && partes.Count > 0 && (soma != 0 || dividirSemPeso))
            {
                var ultimo = soma == 0 ? partes.Count - 1 : lista.FindLastIndex(x => x != 0);
                partes[ultimo] += valor - partes.Sum();
            }

            return partes;
        }

        /// <summary>The digits of the text as a number; 0 when it has none.</summary>
        public static int SomenteNumeros(this string texto)
        {
            var digitos = new string((texto ?? string.Empty).Where(char.IsDigit).ToArray());
            return digitos.Length == 0 ? 0 : int.Parse(digitos);
        }

        /// <summary>The CNPJ or CPF without its dots, slash, dash and spaces.</summary>
        public static string RemoverFormatacaoCnpjCpf(string cnpjCpf)
        {
            return new string((cnpjCpf ?? string.Empty).Where(x => x != '.' && x != '/' && x != '-' && !char.IsWhiteSpace(x)).ToArray());
        }
    }
}
