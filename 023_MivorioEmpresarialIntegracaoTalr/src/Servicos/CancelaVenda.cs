using Mivorio.Empresarial.IntegracaoTalroLix.Model;
using System;
using System.Text;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Servicos
{
    /// <summary>
    /// Cancels a sale once and keeps the service's cancellation date in the database so repeat
    /// calls do not go back to the service.
    /// </summary>
    public class CancelaVenda : ServicoModel
    {
        public CancelaVenda(ApiSerPro api, int codigoUsuario) : base(api, codigoUsuario)
        {
        }

        /// <summary>
        /// Efetua o cancelamento da venda
        /// </summary>
        /// <param name="codigoLancamento"> Código do lançamento a ser cancelado</param>
        /// <returns> Retorna a data de Cancelamento da venda.</returns>
        public DateTime? Cancelar(int codigoLancamento)
        {                       
            try
            {
                // A stored date means the sale was already cancelled; it is returned as is and the
                // service is not called again.
                var dataCancelamentoVenda = _repositorio.BuscarPorQuery<DateTime?>(RetornarSqlBuscaDataCancelamento(codigoLancamento));
                // If the entry has no stored sale id, CancelarVenda receives null and returns
                // null, so nothing is written and null is returned.
                return dataCancelamentoVenda ?? GravarCancelamentoVenda(codigoLancamento, _api.CancelarVenda(_repositorio.BuscarPorQuery<string>(RetornarSqlBuscaCancelamentoVenda(codigoLancamento))));
            }
            catch (Exception exe)
            {
                // Every failure, service error or database error, is shown to the user and turned
                // into a null result; callers cannot tell it apart from "no sale".
                System.Windows.Forms.MessageBox.Show(exe.Message, "Erro ao cancelar a venda", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return default(DateTime?);
            }
        }
        /// <summary>
        /// Retorna a Query que executa a busca da data de cancelamento de venda na base
        /// </summary>
        /// <param name="codigoLancamento">Código do lançamento cancelado</param>
        /// <returns>Retorna a Query</returns>
        private string RetornarSqlBuscaDataCancelamento(int codigoLancamento)
        {
            var sql = new StringBuilder();
            sql.AppendLine("SELECT DT_CANCELAMENTO ");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            // The code is an int, so inlining it cannot inject text.
            sql.AppendLine($"WHERE CD_LANCAMENTO = {codigoLancamento}");
            return sql.ToString();
        }
        /// <summary>
        /// Retorna a Query que executa o busca da venda que sera cancelada
        /// </summary>
        /// <param name="codigoLancamento">Código do lançamento que será cancelado</param>
        /// <returns>Retorna a Query</returns>
        private string RetornarSqlBuscaCancelamentoVenda(int codigoLancamento)
        {
            var sql = new StringBuilder();
            sql.AppendLine("SELECT DS_ID_VENDA as IdentificacaoVenda");
            sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_TALROLIX");
            sql.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO_TALROLIX.CD_LANCAMENTO = {codigoLancamento}");
            return sql.ToString();
        }
        /// <summary>
        /// Retorna a Query que executa o update da data de cancelamento de venda na base
        /// </summary>
        /// <param name="codigoLancamento">Código do lançamento cancelado</param>
        /// <param name="vendaCancelada">Entidade retornada do serviço que cancela venda</param>
        /// <returns>Retorna a Query</returns>
        private string RetornarSqlGravarCancelamentoVenda(int codigoLancamento, Entidades.VendaCancelada vendaCancelada)
        {
            var sql = new StringBuilder();
            sql.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO_TALROLIX");
            // Format "s" writes the sortable form yyyy-MM-ddTHH:mm:ss, which does not depend on
            // the current culture.
            sql.AppendLine("   SET DT_CANCELAMENTO = '" + vendaCancelada.DataHora.ToString("s") + "'");
            sql.AppendLine($" WHERE CD_LANCAMENTO = {codigoLancamento}");
            return sql.ToString();
        }

        /// <summary>
        /// Executa o update que grava a data de cancelamento de venda na base
        /// </summary>
        private DateTime? GravarCancelamentoVenda(int codigoLancamento, Entidades.VendaCancelada vendaCancelada)
        {
            // A null result from the service leaves the row untouched so a later call retries the
            // cancellation.
            if (!(vendaCancelada is null))
            {
                _repositorio.Query(RetornarSqlGravarCancelamentoVenda(codigoLancamento, vendaCancelada));
                return vendaCancelada.DataHora;
            }
            return default(DateTime?);
        }
    }
}
