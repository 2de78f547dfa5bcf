namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>An item of a quotation (TBL_ORCAMENTOS_ITENS) with what its FCP recalculation needs.</summary>
    public class OrcamentoItem
    {
        public int CodigoOrcamento { get; set; }
        public int CodigoItem { get; set; }
        public int CodigoMaterial { get; set; }
        public int? CodigoCme { get; set; }
        public decimal Quantidade { get; set; }

        /// <summary>The SELECT (without WHERE) whose aliases fill this class.</summary>
        public static string ObterSQL()
        {
            return "SELECT CD_ORCAMENTO AS CodigoOrcamento, CD_ITEM AS CodigoItem, CD_MATERIAL AS CodigoMaterial, CD_CME AS CodigoCme FROM TBL_ORCAMENTOS_ITENS";
        }
    }
}
