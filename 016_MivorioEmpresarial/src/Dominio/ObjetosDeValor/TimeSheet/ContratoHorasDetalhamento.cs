namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// A line of the contracts' hour-rate readjustment grid: the hour rate of a contract (TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS)
    /// with its contract, customer and kind of hours, and whether the user marked it to be readjusted.
    /// </summary>
    public class ContratoHorasDetalhamento
    {
        public bool xAtualizar { get; set; }
        public int idDetalhamento { get; set; }
        public int cdContrato { get; set; }
        public string nrContrato { get; set; }
        public int cdEntidade { get; set; }
        public string dsEntidade { get; set; }
        public int idHorasContrato { get; set; }
        public string dsHorasContrato { get; set; }
        public decimal vlHora { get; set; }
        public decimal vlReajustado { get; set; }

        /// <summary>The date of the last readjustment, as dd/MM/yyyy text.</summary>
        public string dtReajuste { get; set; }
    }
}
