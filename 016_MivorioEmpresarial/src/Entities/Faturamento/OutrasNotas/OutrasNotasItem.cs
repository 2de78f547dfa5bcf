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

        /// <summary>The material's description.</summary>
        public string Material { get; set; }

        public decimal Quantidade { get; set; }

        public decimal ValorUnitario { get; set; }

        public decimal ValorTotal { get; set; }
    }
}
