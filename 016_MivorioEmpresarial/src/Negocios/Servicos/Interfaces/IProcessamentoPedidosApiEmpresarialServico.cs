namespace Mivorio.Empresarial.Negocios.Servicos.Interfaces
{
    /// <summary>The tax calculation of orders that came in through the Empresarial API.</summary>
    public interface IProcessamentoPedidosApiEmpresarialServico
    {
        /// <summary>The order's calculation status (TBL_PEDIDOS.CD_STATUS_CALCULO_IMPOSTO_API).</summary>
        ServicoResposta<int> ObterStatusProcessamentoImpostos(int codigoPedido);

        /// <summary>The message the failed calculation left on the order.</summary>
        ServicoResposta<string> ObterMensagemErroProcessamento(int codigoPedido);
    }
}
