using System;
using System.Data.SqlClient;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Enumerador;

namespace Mivorio.Empresarial.Servico.Contabilizacao
{
    /// <summary>
    /// Posts one document to the ledger through the database's accounting procedure (SP_CONTABIL_CONTABILIZAR
    /// lancamento, origem, filial, parcela, item), as the settlement screens run it: a payable's instalment item
    /// (TBL_FINANCEIRO_TITULOS_APAGAR) or an other note (TBL_NOTAS_EMITIDAS), the branch read from the document.
    /// The procedure takes no user; the user the screen names is kept with the service.
    /// </summary>
    public class Contabilizacao
    {
        private readonly OrigemContabilizacao _origem;
        private readonly int _codigoLancamento;
        private readonly int _codigoUsuario;
        private readonly int _numeroParcela;
        private readonly int _codigoItem;

        public Contabilizacao(OrigemContabilizacao origem, int codigoLancamento, int codigoUsuario, int numeroParcela = 1, int codigoItem = 1)
        {
            _origem = origem;
            _codigoLancamento = codigoLancamento;
            _codigoUsuario = codigoUsuario;
            _numeroParcela = numeroParcela;
            _codigoItem = codigoItem;
        }

        /// <summary>
        /// Posts the document on the given SQL Server connection string, or on the program's configured database when it
        /// is empty; a document that is not found posts nothing.
        /// </summary>
        public void Contabilizar(string conexao)
        {
            if (string.IsNullOrWhiteSpace(conexao))
                conexao = ConfiguracaoConexao.ObterStringConexao(ConfiguracaoConexao.ObterConfiguracao());

            var outrasNotas = _origem == OrigemContabilizacao.NotaFiscalDevolucao || _origem == OrigemContabilizacao.NotaFiscalProdutoPrestacaoServicos;
            var documento = outrasNotas ? "SELECT CD_FILIAL FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = @lancamento"
                                        : "SELECT CD_FILIAL FROM TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = @lancamento";

            using (var conexaoSql = new SqlConnection(conexao))
            {
                conexaoSql.Open();
                object filial;
                using (var comando = new SqlCommand(documento, conexaoSql))
                {
                    comando.Parameters.AddWithValue("@lancamento", _codigoLancamento);
                    filial = comando.ExecuteScalar();
                }
                if (filial == null || filial == DBNull.Value)
                    return;

                using (var comando = new SqlCommand("EXEC SP_CONTABIL_CONTABILIZAR @lancamento, @origem, @filial, @parcela, @item", conexaoSql))
                {
                    comando.Parameters.AddWithValue("@lancamento", _codigoLancamento);
                    comando.Parameters.AddWithValue("@origem", (int)_origem);
                    comando.Parameters.AddWithValue("@filial", Convert.ToInt32(filial));
                    comando.Parameters.AddWithValue("@parcela", _numeroParcela);
                    comando.Parameters.AddWithValue("@item", _codigoItem);
                    comando.ExecuteNonQuery();
                }
            }
        }
    }
}
