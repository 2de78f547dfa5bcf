/*
 * Looks up an order's API tax-calculation status and error message, each with one query through
 * the injected context. Neither call adds errors to its answer.
 */
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Servicos.Interfaces;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Servicos
{
    /// <summary>Reads the API tax calculation's status and error message of an order (TBL_PEDIDOS).</summary>
    public class ProcessamentoPedidosApiEmpresarialServico : IProcessamentoPedidosApiEmpresarialServico
    {
        private readonly BancoContexto _contexto;

        public ProcessamentoPedidosApiEmpresarialServico(BancoContexto contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// A missing order, or a NULL status, reads as 0.
        /// </summary>
        public ServicoResposta<int> ObterStatusProcessamentoImpostos(int codigoPedido)
        {
            return new ServicoResposta<int>
            {
                Dados = _contexto.Consultar<int?>("SELECT CD_STATUS_CALCULO_IMPOSTO_API FROM TBL_PEDIDOS WHERE CD_PEDIDO = @pedido", P("pedido", codigoPedido)).FirstOrDefault() ?? 0
            };
        }

        /// <summary>
        /// Dados is null when the order does not exist or holds no message.
        /// </summary>
        public ServicoResposta<string> ObterMensagemErroProcessamento(int codigoPedido)
        {
            return new ServicoResposta<string>
            {
                Dados = _contexto.Consultar<string>("SELECT DS_MENSAGEM_ERRO_CALCULO_IMPOSTO_API FROM TBL_PEDIDOS WHERE CD_PEDIDO = @pedido", P("pedido", codigoPedido)).FirstOrDefault()
            };
        }
    }
}
