namespace Mivorio.Empresarial.Entities.Faturamento.Pedidos
{
    /// <summary>
    /// The order settings of a branch as the screens read them (026 reads the sales-force keys
    /// MobileChaveAplicacao/MobileChaveEmpresa): the row of TBL_CONFIGURACOES_PEDIDOS.
    /// </summary>
    public class ConfiguracaoPedido : BD.Tabelas.Faturamento.Pedidos.ConfiguracaoPedido
    {
    }
}
