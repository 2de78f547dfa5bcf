namespace Mivorio.Empresarial.Entities.Empresa.Enum
{
    /// <summary>The cost a branch's markup is calculated on (NR_FORMA_CALCULO, the position in the markup settings' list).</summary>
    public enum FormaCalculoMarkup
    {
        /// <summary>"Custo Operação": the item's operation cost.</summary>
        Base_Operacao_Item = 0,

        /// <summary>"Custo Médio": the average cost after the entry.</summary>
        Custo_Medio_Atual_Entrada = 1,

        /// <summary>"Valor Última Compra": the item's unit value.</summary>
        Valor_Unitario_Item = 2
    }
}
