using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>The lot settings of the invoicing settings, as the item screens read them (FaturamentoRepositorio.ObterConfiguracao).</summary>
    public partial class FaturamentoConfiguracao
    {
        /// <summary>The branch manages lots on its documents.</summary>
        [Column("X_UTILIZA_GERENCIAMENTO_LOTES")]
        public bool UtilizaGerenciamentoLotes { get; set; }

        /// <summary>How the lot is picked automatically (0: not automatically; see TipoBuscaAutomaticaLote).</summary>
        [Column("NR_BUSCAR_LOTE_AUTOMATICAMENTE")]
        public int BuscarLoteAutomaticamente { get; set; }

        /// <summary>The invoice series the notes generated from contracts and imported NFS-e take.</summary>
        [Column("CD_SERIE_PADRAO_CONTRATO")]
        public int? CodigoSeriePadraoContrato { get; set; }
    }
}
