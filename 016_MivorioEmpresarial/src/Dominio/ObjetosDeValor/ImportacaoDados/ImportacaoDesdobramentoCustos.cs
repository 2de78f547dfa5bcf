using System;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados
{
    /// <summary>
    /// A cost split (A2 line) of the financial import file: the document, instalment and identifier of
    /// the title it belongs to, where the cost goes and how much of it.
    /// </summary>
    public class ImportacaoDesdobramentoCustos
    {
        public long codigoItem { get; set; }
        public string numeroDocumento { get; set; }
        public int numeroParcela { get; set; }
        public int? codigoContaGerencial { get; set; }
        public int codigoCentroCusto { get; set; }
        public int? codigoVeiculo { get; set; }
        public int? codigoObra { get; set; }
        public int? codigoColaborador { get; set; }
        public DateTime dataLancamento { get; set; }
        public DateTime dataCompetencia { get; set; }
        /// <summary>DateTime.MinValue when the file has no payment date.</summary>
        public DateTime dataPagamento { get; set; }
        public decimal? percentualCusto { get; set; }
        public decimal? valorCusto { get; set; }
        public string observacao { get; set; }
        public int codigoUsuario { get; set; }
        public int codigoUsuarioAT { get; set; }
    }
}
