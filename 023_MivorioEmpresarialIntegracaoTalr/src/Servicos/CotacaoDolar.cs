using System.Text;
using System.Windows.Forms;
using Mivorio.Empresarial.IntegracaoTalroLix.Excecoes;
using Mivorio.Empresarial.IntegracaoTalroLix.Model;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Servicos
{
    public class CotacaoDolar : ServicoModel
    {
        public CotacaoDolar(ApiSerPro api, int codigoUsuario) : base(api, codigoUsuario)
        {
        }

        /// <summary>
        /// Método que busca a cotação do dólar
        /// </summary>
        public decimal Buscar(int codigoLancamento)
        {
            try
            {
                var valorCotacao = _api.BuscarCotacaoDolar();

                //Atualiza o valor da cotação na nota de faturamento
                _repositorio.Query(RetornarSqlAtualizaCotacaoLancamento(codigoLancamento, valorCotacao));

                return valorCotacao;
            }
            catch (IntegracaoTalroLixException ex)
            {
                // Any failure raised as IntegracaoTalroLixException ends up here and returns
                // zero; by then the invoice has not been updated.
                MessageBox.Show(ex.Message, "Erro ao consultar cotação dolar", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return decimal.Zero;
            }
            
        }

        private string RetornarSqlAtualizaCotacaoLancamento(int codigoLancamento, decimal valorCotacao)
        {
            var sql = new StringBuilder();

            sql.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO");
            // ToString uses the current culture, so a comma decimal separator becomes a dot for
            // SQL; for example 5,4321 is written as 5.4321.
            sql.AppendLine("   SET VL_COTACAO = " + valorCotacao.ToString().Replace(",", "."));
            sql.AppendLine($" WHERE CD_LANCAMENTO = {codigoLancamento}");

            return sql.ToString();
        }
    }
}
