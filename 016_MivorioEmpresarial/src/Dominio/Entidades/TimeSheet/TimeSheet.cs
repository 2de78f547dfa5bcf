/*
 * Maps one hour entry of TBL_TIMESHEET through LINQ to SQL attributes. The entry refers by key to
 * a contract, to one of that contract's hour details and to a history, and it stores an hour value
 * in its own VL_HORA column. dsHistorico has no column and is carried beside the mapped fields.
 */
using System;
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades.TimeSheet
{
    /// <summary>
    /// An hour entry of an employee on a contract (TBL_TIMESHEET). dsHistorico is the description of
    /// its history, read with it.
    /// </summary>
    [Table(Name = "TBL_TIMESHEET")]
    public class TimeSheet
    {
        [Column(Name = "ID", IsPrimaryKey = true, IsDbGenerated = true)]
        public int? id { get; set; }

        [Column(Name = "CD_EMPRESA")]
        public int? cdEmpresa { get; set; }

        [Column(Name = "CD_FILIAL")]
        public int? cdFilial { get; set; }

        [Column(Name = "CD_FUNCIONARIO")]
        public int? cdFuncionario { get; set; }

        [Column(Name = "CD_CONTRATO")]
        public int? cdContrato { get; set; }

        [Column(Name = "ID_CONTRATO_DETALHAMENTO_HORAS")]
        public int? idContratoDetalhamentoHoras { get; set; }

        /// <summary>
        /// The property name differs from its column VL_HORA, so queries written against the table
        /// must use the column name.
        /// </summary>
        [Column(Name = "VL_HORA")]
        public decimal vlContratoDetalhamentoHoras { get; set; }

        [Column(Name = "ID_HISTORICO")]
        public int? idHistorico { get; set; }

        /// <summary>
        /// It has no Column attribute, so saving an entry never writes this text.
        /// </summary>
        public string dsHistorico { get; set; }

        [Column(Name = "DS_COMPLEMENTAR")]
        public string dsComplementar { get; set; }

        /// <summary>
        /// The entry's date is in the property named data, mapped to DT_LANCAMENTO.
        /// </summary>
        [Column(Name = "DT_LANCAMENTO")]
        public DateTime? data { get; set; }

        /// <summary>
        /// The start and end are times of day held as TimeSpan, separate from the date in
        /// DT_LANCAMENTO.
        /// </summary>
        [Column(Name = "HR_INICIO")]
        public TimeSpan? hrInicio { get; set; }

        [Column(Name = "HR_FIM")]
        public TimeSpan? hrFim { get; set; }

        [Column(Name = "X_FATURAR_HORAS")]
        public bool xFaturarHoras { get; set; }

        [Column(Name = "X_ENVIAR_COMPLEMENTO")]
        public bool xEnviarComplemento { get; set; }

        [Column(Name = "CD_USUARIO")]
        public int? cdUsuario { get; set; }

        [Column(Name = "DT_CADASTRO")]
        public DateTime? dtCadastro { get; set; }

        [Column(Name = "DT_ATUALIZACAO")]
        public DateTime? dtAtualizacao { get; set; }
    }
}
