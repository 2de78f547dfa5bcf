/*
 * Response model holding a list of LoteDFe entries, each carrying a single ArquivoXml string.
 */
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Response
{
    public class ConsultaNacional
    {
        public List<LoteDFe> LoteDFe { get; set; }
    }
       public class LoteDFe
    {
        public string ArquivoXml { get; set; }
    }
}
