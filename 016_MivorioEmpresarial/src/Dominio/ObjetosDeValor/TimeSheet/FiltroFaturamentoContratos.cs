using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.TimeSheet
{
    /// <summary>
    /// The filter of the contract billing / entry check reports of the time sheet.
    /// </summary>
    public class FiltroFaturamentoContratos
    {
        public int cdEmpresa { get; set; }
        public int cdFilial { get; set; }
        public int? cdContrato { get; set; }
        public int? cdFuncionario { get; set; }
        public int? cdEntidade { get; set; }
        public int? cdDepartamento { get; set; }
        public int? cdResponsavel { get; set; }
        public int? cdServico { get; set; }
        public DateTime? dtInicial { get; set; }
        public DateTime? dtFinal { get; set; }
    }
}
