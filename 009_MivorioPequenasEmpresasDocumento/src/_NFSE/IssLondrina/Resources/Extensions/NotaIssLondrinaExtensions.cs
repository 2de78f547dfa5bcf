/*
 * Formats transmission data into the field values the Londrina RPS request expects. These are
 * digit-only integers, rounded money text and short codes chosen from the buyer's document length,
 * the RPS situation and export status. NotaIssLondrina calls these while filling tcDescricaoRps.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;
using System.Text.RegularExpressions;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina.Resources.Extensions
{
    public static class NotaIssLondrinaExtensions
    {
        public static int ConvertToInteger(this string value)
        {
            int parsedInt;

            // Drops every non-digit before parsing, so "RPS-0042" gives 42. Empty text, or more
            // digits than an int holds, gives 0.
            if (int.TryParse(Regex.Replace(value, @"[^0-9]+", string.Empty), out parsedInt))
                return parsedInt;

            return 0;
        }

        public static int FieldTomadorTipo(this NFSETransmitir NFSETransmitir)
        {
            // More than 11 characters, such as a 14-digit CNPJ, gives 3 when the buyer's
            // municipality equals the provider's and 4 otherwise. 11 or fewer characters gives 2.
            if (NFSETransmitir.Tomador.CPFCNPJ.Length > 11)
            {
                if (NFSETransmitir.Tomador.Endereco.CodigoMunicipio == NFSETransmitir.Prestador.CodigoMunicipio)
                {
                    return 3;
                }
                else
                {
                    return 4;
                }
            }
            else
            {
                return 2;
            }
        }

        public static decimal ToPercent(this decimal value)
        {
            return value * 100;
        }

        public static string ConvertToString(this decimal value)
        {
            value = decimal.Round(value, 2);
            // Uses the current culture's currency format and removes only the "R$ " text, so the
            // output depends on the thread culture.
            return value.ToString("C").Replace("R$ ", "");
        }

        public static string FieldSituacao(this NFSETransmitir NFSETransmitir)
        {
            switch (NFSETransmitir.SituacaoRPS)
            {
                case SituacaoRPS.TributadaNoPrestador:
                    return "tp";
                case SituacaoRPS.TributadaNoTomador:
                    return "tt";
                case SituacaoRPS.TributadoFixo:
                    return "tf";
                case SituacaoRPS.IsentaImune:
                    return "is";
                case SituacaoRPS.OutroMunicípio:
                    return "nt";
                case SituacaoRPS.Exportacao:
                    return "si";
                case SituacaoRPS.Cancelada:
                    return "ca";
                // Any situation not listed maps to an empty code.
                default:
                    return "";
            }
        }

        public static string DefaultValueForSituacaoExportacao(this NFSETransmitir NFSETransmitir)
        {
            // Returns null for every other situation, so the two methods below fall back to the
            // provider's own codes.
            return NFSETransmitir.SituacaoRPS == SituacaoRPS.Exportacao ? "9999999" : null;
        }

        public static string FieldCodMunicipioPrestacaoServico(this NFSETransmitir NFSETransmitir)
        {
            return NFSETransmitir.DefaultValueForSituacaoExportacao() ?? NFSETransmitir.Prestador.CodigoMunicipio.ToString();
        }

        public static string FieldCodPaisPrestacaoServico(this NFSETransmitir NFSETransmitir)
        {
            return NFSETransmitir.DefaultValueForSituacaoExportacao() ?? NFSETransmitir.Prestador.CodigoPais.ToString();
        }
    }
}
