using Mivorio.Empresarial.IntegracaoTalroLix.Entidades;
using Mivorio.Empresarial.IntegracaoTalroLix.Model;
using System;
using System.Text;
using System.Windows.Forms;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Servicos
{
    /// <summary>
    /// Registers delivery of a sale with the external service once and stores the delivery date on
    /// the duty-free invoice record.
    /// </summary>
    public class EntregaVenda : ServicoModel
    {
        public EntregaVenda(ApiSerPro api, int codigoUsuario)
            : base(api, codigoUsuario)
        {

        }

        /// <summary>
        /// Método utilizado para efetuar a gravação da data de entrega do pedido
        /// </summary>
        /// <param name="codigoLancamento">Código da nota que será utilizada para gravar a data da entrega da nota</param>
        /// <param name="venda">Objeto contendo a data e hora da entrega</param>
        private DateTime GravarEntregaVenda(int codigoLancamento, VendaEntregue venda)
        {
            // The date is saved only after the service confirms delivery; if saving fails, the
            // next call will contact the service again.
            _repositorio.Query(RetornarSqlGravarEntregaVenda(codigoLancamento, venda));
            return venda.DataHora;
        }

        /// <summary>
        /// Método utilizado para realizar o processo de entrega do pedido efetuado junto ao TalroLix
        /// </summary>
        /// <param name="codigoLancamento">Código da nota </param>
        /// <returns>Data da entrega da nota</returns>
        public DateTime? Entregar(int codigoLancamento)
        {
            DateTime? dataEntrega = null;
            try
            {
                // A date already stored short-circuits the coalesce, so the service is called only
                // when no delivery date exists; repeated calls return the stored date.
                dataEntrega = _repositorio.BuscarPorQuery<DateTime?>(RetornarSqlBuscaDataEntrega(codigoLancamento)) ?? GravarEntregaVenda(codigoLancamento, _api.EntregarVenda(_repositorio.BuscarPorQuery<Parametros.ParametrosVendaDevolucaoEntrega>(RetornarSqlBuscaEntregaVenda(codigoLancamento))));
            }
            catch (Exception ex)
            {
                // Errors from the lookup, the service or the update are shown to the user and
                // turned into a null result.
                MessageBox.Show(ex.Message, "Erro ao entregar a venda", MessageBoxButtons.OK, MessageBoxIcon.Error);
                dataEntrega = null;
            }

            return dataEntrega;
        }

        /// <summary>
        /// Método utilizado para retornar o comando utilizado para buscar a data da entrega do pedido 
        /// </summary>
        /// <param name="codigoLancamento">Código da nota que será utilizada para pesquisar se a mesma já foi entregue</param>
        /// <returns>Comando SQL utilizado para efetuar a busca da data de entrega de um pedido</returns>
        private String RetornarSqlBuscaDataEntrega(int codigoLancamento)
        {
            var stb = new StringBuilder();

            // Null when the sale has not been delivered yet, or when no duty-free row exists for
            // the entry.
            stb.AppendLine("SELECT DT_ENTREGA ");
            stb.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            stb.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", codigoLancamento));

            return stb.ToString();
        }

        /// <summary>
        /// Método utilizado para retornar o comando utilizado para buscar as informações da nota utilizadas como parâmetros para efetuar
        /// a entrega de uma venda junto ao lojista
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser efetuada a entrega</param>
        /// <returns>Comando SQL utilizado para buscar os itens de uma nota utilizadas para efetuar a entrega</returns>
        private String RetornarSqlBuscaEntregaVenda(int codigoLancamento)
        {
            var stb = new StringBuilder();

            stb.AppendLine("SELECT NR_CHAVE_NFE as ChaveNFe,");
            stb.AppendLine("       DS_ID_VENDA as IdentificacaoVenda");
            stb.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            stb.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO");
            // Unlike the return flow, the code here is the billing entry itself, not an issued
            // note, so no join to issued notes is needed.
            stb.AppendLine(String.Format("WHERE TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO = {0}", codigoLancamento));

            return stb.ToString();
        }

        /// <summary>
        /// Método utilizado gravar data da ultima entrega na nota informada 
        /// </summary>
        /// <param name="codigoLancamento">Código da nota a ser utilizado para gravar a data da entrega</param>
        /// <param name="venda">Parâmetro contendo a data da entrega da nota</param>
        /// <returns>Comando que será utilizado para gravar a data da entrega da nota</returns>
        private String RetornarSqlGravarEntregaVenda(int codigoLancamento, VendaEntregue venda)
        {
            var stb = new StringBuilder();

            stb.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_TALROLIX");
            // The "s" format writes the date as an ISO sortable string that the database parses
            // the same way whatever the regional setting.
            stb.AppendLine("   SET DT_ENTREGA = '" + venda.DataHora.ToString("s") + "'");
            stb.AppendLine(String.Format(" WHERE CD_LANCAMENTO = {0}", codigoLancamento));

            return stb.ToString();
        }
    }
}
