using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
{
    /// <summary>
    /// The sales orders the user's import (TMP_IMPORTAR_LANCAMENTOS, by CD_IMPORTACAO) brings into an other note (TBL_NOTAS_EMITIDAS_ITENS)
    /// and the orders' status after it (TBL_PEDIDOS.CD_STATUS).
    /// </summary>
    public class ImportacaoDadosOutrasNotasServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoEmpresa;
        private readonly int _codigoUsuario;

        public ImportacaoDadosOutrasNotasServico(BancoContextoBase contexto, int codigoEmpresa, int codigoUsuario)
        {
            _contexto = contexto;
            _codigoEmpresa = codigoEmpresa;
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>Some of the user's import rows were already partly invoiced (NR_QUANTIDADE_FATURADA above 0).</summary>
        public bool ValidarImportacaoParcial()
        {
            return _contexto.Query<int>("SELECT COUNT(*) FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = @usuario AND ISNULL(NR_QUANTIDADE_FATURADA, 0) > 0",
                new DataParameter("usuario", _codigoUsuario)).First() > 0;
        }

        /// <summary>
        /// Writes the import's rows as the note's items (when inserirItens; the quantity to invoice when importing partially, the whole quantity
        /// otherwise) and sets each imported order finished, or partially finished when finalizacaoParcial and quantity is left. Returns the
        /// message of what could not be done, empty when all went through.
        /// </summary>
        public string ImportacaoPedidos(int codigoImportacao, int codigoNota, bool importarParcial, bool finalizacaoParcial, bool inserirItens)
        {
            var importacao = new DataParameter("importacao", codigoImportacao);
            var usuario = new DataParameter("usuario", _codigoUsuario);
            if (inserirItens)
                _contexto.Execute(
                    "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_MATERIAL, CD_CME, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, PR_COMISSAO, PR_DESCONTO, DT_CADASTRO, DT_ATUALIZACAO) " +
                    "SELECT @nota, ISNULL((SELECT MAX(CD_ITEM) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota), 0) + ROW_NUMBER() OVER (ORDER BY T.CD_ID), T.CD_MATERIAL, T.CD_CME, T.CD_VENDEDOR, @usuario, @usuario, " +
                    "T.DS_MATERIAL, T.DS_UNIDADE, Q.QUANTIDADE, T.VL_UNITARIO, ROUND(Q.QUANTIDADE * T.VL_UNITARIO, 2), T.AL_IPI, T.PR_COMISSAO, T.PR_DESCONTO, GETDATE(), GETDATE() " +
                    "FROM TMP_IMPORTAR_LANCAMENTOS T CROSS APPLY (SELECT CASE WHEN @parcial = 1 THEN ISNULL(T.NR_QUANTIDADE_FATURAR, T.NR_QUANTIDADE) ELSE T.NR_QUANTIDADE END AS QUANTIDADE) Q " +
                    "WHERE T.CD_USUARIO = @usuario AND T.CD_IMPORTACAO = @importacao AND Q.QUANTIDADE > 0",
                    new DataParameter("nota", codigoNota), usuario, importacao, new DataParameter("parcial", importarParcial));

            var pedidos = _contexto.Query<int>("SELECT DISTINCT CD_LANCAMENTO FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = @usuario AND CD_IMPORTACAO = @importacao AND CD_LANCAMENTO IS NOT NULL",
                usuario, importacao).ToList();
            if (pedidos.Count == 0)
                return "Nenhum pedido encontrado na importação.";
            foreach (var pedido in pedidos)
            {
                var saldo = _contexto.Query<decimal?>("SELECT SUM(ISNULL(NR_QUANTIDADE_SALDO, 0) - ISNULL(NR_QUANTIDADE_FATURAR, 0)) FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = @usuario AND CD_IMPORTACAO = @importacao AND CD_LANCAMENTO = @pedido",
                    usuario, importacao, new DataParameter("pedido", pedido)).FirstOrDefault() ?? 0m;
                _contexto.Execute("UPDATE TBL_PEDIDOS SET CD_STATUS = @status WHERE CD_PEDIDO = @pedido",
                    new DataParameter("status", finalizacaoParcial && saldo > 0 ? (int)EStatusLancamento.FinalizadoParcial : (int)EStatusLancamento.Finalizado), new DataParameter("pedido", pedido));
            }
            return "";
        }
    }
}
