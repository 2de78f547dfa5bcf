using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// A movement of the current account in the system: a payable (CP) or receivable (CR) payment or
    /// a daily entry (LD). dsOrigem tells its direction (CPB/LDS out, CRB/LDE in); dataConciliacao in
    /// year 1 means not reconciled.
    /// </summary>
    public class DadosConciliacaoFinanceiraSistema
    {
        public string tipo { get; set; }
        public string dsOrigem { get; set; }
        public int cdLancamento { get; set; }
        public int nrParcela { get; set; }
        public int cdItem { get; set; }
        public string nrDocumento { get; set; }
        public DateTime data { get; set; }
        public decimal vlLancamento { get; set; }
        public DateTime dataConciliacao { get; set; }
        public bool selecionar { get; set; }
        public bool encontrado { get; set; }
        public string operacao { get; set; }
    }
}
