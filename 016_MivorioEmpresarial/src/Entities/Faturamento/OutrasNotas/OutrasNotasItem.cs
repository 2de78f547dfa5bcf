namespace Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
{
    /// <summary>An item of an other note (TBL_NOTAS_EMITIDAS_ITENS) with what its FCP calculation needs.</summary>
    public class OutrasNotasItem
    {
        /// <summary>CD_ID.</summary>
        public int Codigo { get; set; }

        public int CodigoItem { get; set; }

        /// <summary>The note (CD_NOTA).</summary>
        public int CodigoLancamento { get; set; }

        public int CodigoCme { get; set; }

        public int CodigoMaterial { get; set; }
    }
}
