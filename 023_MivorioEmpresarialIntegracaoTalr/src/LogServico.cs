/*
 * Records log text for a launch in TBL_LOG as one inline INSERT. Rows are written only for
 * ServicosApi.Venda. Other services write nothing, and any exception from the insert is discarded.
 */
using Mivorio.Empresarial.IntegracaoTalroLix.Enumeradores;
using System.Text;

namespace Mivorio.Empresarial.IntegracaoTalroLix
{
    public static class LogServico
    {
        private static string GerarSqlLog(string texto, int codigoLancamento)
        {
            // Doubling each apostrophe keeps it inside the quoted SQL literal, so d'agua is sent
            // as d''agua; null text formats as empty, giving ''.
            string textoSeguro = texto == null ? null : texto.Replace("'", "''");

            return new StringBuilder()
                .AppendLine("INSERT INTO TBL_LOG (CD_USUARIO, CD_CHAVE_TABELA, CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG, DS_CAMPO, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA)")
                .AppendLine(string.Format("VALUES (0, {0}, 0, '', '', getdate(), '', '{1}', '', '')", codigoLancamento, textoSeguro)).ToString();
        }

        public static void InserirLog(string texto, int codigoLancamento, ServicosApi apiServico)
        {
            try
            {
                if (apiServico == ServicosApi.Venda)
                {
                    // A failed insert is caught below and never reaches the caller.
                    DBO.RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(GerarSqlLog(texto, codigoLancamento));
                }
            }
            catch
            {

            }
        }
    }
}
