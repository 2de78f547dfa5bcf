/*
 * Describes an ISSQN base adjustment as a percentage and a value, both kept as preformatted
 * strings, plus a list of typed document entries; with no JsonProperty attributes, the property
 * names are the JSON keys.
 */
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.FilaNotaFiscalServico
{
    public class AjusteBaseCalculoIssqnDocumentosDto
    {
        public string TipoAjusteBaseCalculo { get; set; }
        public string DescricaoTipoAjusteBaseCalculo { get; set; }
    }
    public class AjusteBaseCalculoIssqnDto
    {
        public string PercentualAjusteBaseCalculoIssqn { get; set; }
        public string ValorAjusteBaseCalculoIssqn { get; set; }
        public List<AjusteBaseCalculoIssqnDocumentosDto> Documentos { get; set; }
    }
}
