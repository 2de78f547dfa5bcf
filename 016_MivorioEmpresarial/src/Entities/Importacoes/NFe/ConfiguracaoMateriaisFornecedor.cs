namespace Mivorio.Empresarial.Entities.Importacoes.NFe
{
    /// <summary>
    /// How a supplier's product code maps to a product of the system (TBL_MATERIAIS_FORNECEDOR): the
    /// product, the unit it converts to and the nature (CME) the NF-e import suggests for it.
    /// </summary>
    public class ConfiguracaoMateriaisFornecedor
    {
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public int? CodigoUnidadeConversao { get; set; }
        public string DescricaoUnidadeConversao { get; set; }
        public int? CodigoCme { get; set; }
        public string DescricaoCme { get; set; }
    }
}
