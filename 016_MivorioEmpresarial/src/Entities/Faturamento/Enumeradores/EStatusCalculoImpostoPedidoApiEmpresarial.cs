using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// Where the tax calculation of an order received through the company API stands (TBL_PEDIDOS.CD_STATUS_CALCULO_IMPOSTO_API;
    /// the order screen writes 0 when the order is saved by hand, so nothing is left to the application server).
    /// </summary>
    public enum EStatusCalculoImpostoPedidoApiEmpresarial
    {
        Concluido = 0,
        Pendente = 1,
        Processando = 2,
        Erro = 3
    }

    public static class EStatusCalculoImpostoPedidoApiEmpresarialExtensions
    {
        /// <summary>The statuses of an order whose calculation the application server has not finished.</summary>
        public static List<EStatusCalculoImpostoPedidoApiEmpresarial> ObterStatusProcessamentoIncompleto()
        {
            return new List<EStatusCalculoImpostoPedidoApiEmpresarial>
            {
                EStatusCalculoImpostoPedidoApiEmpresarial.Pendente,
                EStatusCalculoImpostoPedidoApiEmpresarial.Processando,
                EStatusCalculoImpostoPedidoApiEmpresarial.Erro
            };
        }
    }
}
