using System;
using System.Globalization;
using System.Linq;
using System.Reflection;

namespace Mivorio.GeradorArquivoTexto
{
    /// <summary>
    /// Base of a record that is written as one line of a text file: every property marked with a
    /// Valor attribute (ValorTexto, ValorNumerico, ValorDecimal, ValorData, ValorBoleano) is one
    /// field, and Gerar joins the fields with the separator. Properties without such an attribute
    /// are left out.
    /// </summary>
    public abstract class ConteudoLinha
    {
        private const string FormatoDataPadrao = "dd/MM/yyyy";

        private static readonly CultureInfo CulturaPadrao = CultureInfo.GetCultureInfo("pt-BR");

        private readonly string _valorNulo;
        private readonly bool _separadorInicial;
        private readonly bool _separadorFinal;

        protected ConteudoLinha() : this("")
        {
        }

        /// <param name="valorNulo">Text written for a field whose value is null.</param>
        protected ConteudoLinha(string valorNulo) : this(valorNulo, false, false)
        {
        }

        /// <param name="valorNulo">Text written for a field whose value is null.</param>
        /// <param name="separadorInicial">Whether the line starts with the separator.</param>
        /// <param name="separadorFinal">Whether the line ends with the separator.</param>
        protected ConteudoLinha(string valorNulo, bool separadorInicial, bool separadorFinal)
        {
            _valorNulo = valorNulo ?? "";
            _separadorInicial = separadorInicial;
            _separadorFinal = separadorFinal;
        }

        /// <summary>
        /// Writes the record as one line, without a line break.
        /// </summary>
        /// <param name="concatenacao">Text joined to the line.</param>
        /// <param name="separador">Text between two fields.</param>
        /// <param name="formatoData">Date format of the fields that set none (default dd/MM/yyyy).</param>
        /// <param name="formato">Culture of numbers and dates (default pt-BR).</param>
        /// <param name="origemConcatenacao">True joins concatenacao at the start of the line, false at its end.</param>
        public string Gerar(string concatenacao = "", string separador = ";", string formatoData = null,
            IFormatProvider formato = null, bool origemConcatenacao = true)
        {
            var formatoLinha = new FormatoLinha
            {
                Separador = separador ?? "",
                FormatoData = formatoData ?? FormatoDataPadrao,
                Cultura = formato ?? CulturaPadrao,
                ValorNulo = _valorNulo
            };

            var campos = GetType()
                .GetProperties(BindingFlags.Public | BindingFlags.Instance)
                .Select(propriedade => new { propriedade, atributo = propriedade.GetCustomAttribute<ValorAttribute>(true) })
                .Where(campo => campo.atributo != null)
                .OrderBy(campo => campo.atributo.Indice)
                .ThenBy(campo => campo.propriedade.MetadataToken)
                .Select(campo => campo.atributo.Gerar(campo.propriedade.GetValue(this, null), formatoLinha));

            var linha = string.Join(formatoLinha.Separador, campos);

            if (_separadorInicial)
            {
                linha = formatoLinha.Separador + linha;
            }

            if (_separadorFinal)
            {
                linha += formatoLinha.Separador;
            }

            concatenacao = concatenacao ?? "";

            return origemConcatenacao ? concatenacao + linha : linha + concatenacao;
        }
    }
}
