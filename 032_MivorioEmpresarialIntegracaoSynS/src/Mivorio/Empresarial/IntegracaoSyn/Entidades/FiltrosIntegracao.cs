using System;

namespace Mivorio.Empresarial.IntegracaoSyn.Entidades
{
    /// <summary>
    /// Coleção de propriedades utilizadas para os filtros de busca do formulário do integrador
    /// </summary>
    public class FiltrosIntegracao
    {
        public int CodigoEmpresa { get; set; }
        public int CodigoFilial { get; set; }
        public string CodigoSerieNota { get; set; }
        /// <summary>
        /// Both dates are non-nullable, so an unset date is DateTime.MinValue rather than null.
        /// </summary>
        public DateTime DataEmissaoInicial { get; set; }
        public DateTime DataEmissaoFinal { get; set; }
        /// <summary>
        /// Unlike the dates, the document number bounds are nullable and may be left unset.
        /// </summary>
        public int? NumeroDocumentoInicial { get; set; }
        public int? NumeroDocumentoFinal { get; set; }
        public bool ReintegrarLancamentos { get; set; }
    }
}
