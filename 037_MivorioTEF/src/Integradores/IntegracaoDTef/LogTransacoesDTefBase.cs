/*
 * Turns a fixed-width DTef log line into a typed record. ExecutarExtracao cuts the line into
 * consecutive slices, one for each property marked with ExtratorValorStringAttribute, and
 * ConverterValorObjeto converts each slice to that property's type. Subclasses declare their
 * layout as attributed properties and build InformacoesTransacao from the parsed objects.
 */
using System;
using System.Globalization;
using System.Linq;
using Mivorio.TEF.Entidades.Base;
using Mivorio.TEF.Integradores.IntegracaoDTef.Logs;

namespace Mivorio.TEF.Integradores.IntegracaoDTef
{
    internal abstract class LogTransacoesDTefBase
    {
        public abstract InformacoesTransacao ObterInformacoesTransacao(DadosTransacao dadosTransacao, string log, string logEstendido);

        public T ExecutarExtracao<T>(string log) where T : class
        {
            // Always fills a new T rather than this instance, so T needs a public parameterless
            // constructor.
            T informacoesLog = Activator.CreateInstance<T>();

            var propriedades = informacoesLog.GetType().GetProperties();

            // Each slice starts where the previous attributed property ended, in the order
            // GetProperties returns them. For the shared header, lengths 4, 6 and 3 give slices
            // 0-4, 4-10 and 10-13. A log shorter than the summed lengths makes Substring throw.
            var indiceFinal = 0;

            for (int i = 0; i < propriedades.Length; i++)
            {
                var extrator = propriedades[i].GetCustomAttributes(typeof(ExtratorValorStringAttribute), true).FirstOrDefault() as ExtratorValorStringAttribute;

                if (extrator != null)
                {
                    var valorExtraido = log.Substring(i == 0 ? 0 : indiceFinal, extrator.Tamanho);
                    indiceFinal += extrator.Tamanho;

                    informacoesLog.GetType().GetProperty(propriedades[i].Name).SetValue(informacoesLog, ConverterValorObjeto(valorExtraido, propriedades[i].PropertyType));
                }

            }

            return informacoesLog;

        }

        private static object ConverterValorObjeto(string valorExtraido, Type propertyType)
        {
            if (propertyType == typeof(DateTime))
            {
                DateTime novaData;

                // A failed parse leaves DateTime.MinValue. That value is turned into the current
                // culture's short date text, which Convert.ChangeType below parses back.
                DateTime.TryParseExact(valorExtraido, "ddMMyyyy", null, DateTimeStyles.None, out novaData);

                valorExtraido = novaData.ToShortDateString();
            }
            else if (propertyType == typeof(TimeSpan))
            {
                TimeSpan novaHora;

                TimeSpan.TryParseExact(valorExtraido, "hhmmss", null, out novaHora);

                return novaHora;
            }
            else if (propertyType == typeof(decimal))
            {
                // The last two digits are the cents: "000000012345" becomes "123,45" once the
                // zeros are stripped, and TryParse reads it with the current culture. Text that
                // fails to parse becomes "0".
                valorExtraido = valorExtraido.Substring(0, valorExtraido.Length - 2) + "," + valorExtraido.Substring(valorExtraido.Length - 2);

                valorExtraido = valorExtraido.TrimStart(new[] { '0' });

                decimal valor;

                if (!decimal.TryParse(valorExtraido, out valor))
                    valorExtraido = "0";
            }

            // Blank non-string fields get the type's default, such as 0, and blank strings become
            // empty.
            if (string.IsNullOrEmpty(valorExtraido.Trim()) && propertyType != typeof(string))
                return Activator.CreateInstance(propertyType);
            else if(string.IsNullOrEmpty(valorExtraido.Trim()) && propertyType == typeof(string))
                valorExtraido = string.Empty;

            if (propertyType.IsEnum)
                return Enum.Parse(propertyType, valorExtraido);

            return Convert.ChangeType(valorExtraido, propertyType);
        }
    }
}
