/*
 * Holds the data referenced by MDFETransmitir.Modal. The constructor creates the CIOT,
 * VeiculoReboque and ValePedagio lists empty, while VeiculoTracao, RNTRC and AgendamentoCodigo
 * stay null until set.
 */
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class ModalRodoviario
    {
        public ModalRodoviario()
        {
            CIOT = new List<string>();
            VeiculoReboque = new List<VeiculoReboque>();
            ValePedagio = new List<ValePedagio>();
        }

        public string RNTRC { get; set; }
        public List<string> CIOT { get; set; }

        public VeiculoTracao VeiculoTracao { get; set; }
        public List<VeiculoReboque> VeiculoReboque { get; set; }
        public List<ValePedagio> ValePedagio { get; set; }

        public string AgendamentoCodigo { get; set; }
    }
}
