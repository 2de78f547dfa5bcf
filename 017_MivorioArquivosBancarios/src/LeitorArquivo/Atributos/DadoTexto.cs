using System;

namespace Mivorio.LeitorArquivo.Atributos
{
    /// <summary>
    /// Text as it stands in the line, blanks included.
    /// </summary>
    public class DadoTexto : DadoBase
    {
        public override object Converter(string texto, Type tipo) => texto;
    }
}
