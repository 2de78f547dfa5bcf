namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>An added cost set for a product (TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM): a share of the production cost or a value per unit.</summary>
    public class DadosMaterialCustoAgregado
    {
        public int CodigoCustoItem { get; set; }

        public decimal PercentualCusto { get; set; }

        public decimal ValorCusto { get; set; }
    }
}
