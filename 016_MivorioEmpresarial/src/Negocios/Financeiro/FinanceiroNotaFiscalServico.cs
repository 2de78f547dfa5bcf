/*
 * Generates and removes the receivable of a sales invoice. The abstract base keeps the document
 * code and declares the two operations. GerarFinanceiro inserts the title from the generation view
 * and then, only when a title code comes back, copies the invoice's instalments into it, all in
 * one transaction. ExcluirLancamentosFinanceiro first counts settlements on the invoice's titles
 * and throws if there is any. Otherwise it deletes the instalments and then the titles in one
 * transaction. Each call opens and disposes its own BancoContexto.
 */
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Excecoes;

namespace Mivorio.Empresarial.Negocios.Financeiro
{
    /// <summary>The finance (receivables) a fiscal document generates and removes.</summary>
    public abstract class FinanceiroLancamentoFiscalServico
    {
        /// <summary>
        /// The invoice's CD_LANCAMENTO, read from the generation view and matched against the
        /// titles' CD_NOTA_FATURAMENTO.
        /// </summary>
        protected readonly int CodigoLancamento;

        protected FinanceiroLancamentoFiscalServico(IRepositorioBase repositorio, int codigoLancamento)
        {
            CodigoLancamento = codigoLancamento;
        }

        /// <summary>Writes the document's receivable and its instalments; movimentaLimiteCredito marks it as using the customer's credit limit.</summary>
        public abstract void GerarFinanceiro(bool movimentaLimiteCredito);

        /// <summary>Removes the document's receivables; TituloBaixadoExcecao when one of them is already (partly) settled.</summary>
        public abstract void ExcluirLancamentosFinanceiro();
    }

    /// <summary>
    /// The receivable of a sales invoice (TBL_NOTAS_FATURAMENTO), as 026's invoicing and import screens write it: the title from
    /// the invoice's generation view (SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO, origin 14) and one instalment per invoice
    /// instalment (TBL_NOTAS_FATURAMENTO_PARCELAS) in the title's wallet.
    /// </summary>
    public class FinanceiroNotaFiscalServico : FinanceiroLancamentoFiscalServico
    {
        /// <summary>
        /// Written to CD_ORIGEM_DADOS of the title GerarFinanceiro inserts.
        /// </summary>
        private const int OrigemDadosNotaFaturamento = 14;

        public FinanceiroNotaFiscalServico(IRepositorioBase repositorio, int codigoLancamento) : base(repositorio, codigoLancamento)
        {
        }

        public override void GerarFinanceiro(bool movimentaLimiteCredito)
        {
            // Both inserts share this transaction and are committed together, so they are written
            // as a pair.
            using (var contexto = new BancoContexto())
            using (var transacao = contexto.BeginTransaction())
            {
                // The OUTPUT INTO table variable captures the new title's CD_LANCAMENTO for the
                // final SELECT, and SET NOCOUNT ON suppresses the insert's row-count message. When
                // the view has no row for the document, nothing is inserted and the result is
                // null. DT_EMISSAO fills both the emission and entry dates, VL_TOTAL becomes
                // VL_TITULO, and the NFS-e number is copied only when X_EXIBIR_NUMERO_NFSE = 1.
                var codigoTitulo = contexto.Query<int?>(
                    "SET NOCOUNT ON; DECLARE @TITULO_GERADO TABLE (CD_LANCAMENTO INT); " +
                    "INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER (CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO, CD_CONVENIO, CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, " +
                    "CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO, CD_ORIGEM_DADOS, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, " +
                    "CD_MOEDA, NR_NUMERO_NFSE, DS_ESPECIE, X_MOVIMENTA_LIMITE_CREDITO) " +
                    "OUTPUT INSERTED.CD_LANCAMENTO INTO @TITULO_GERADO (CD_LANCAMENTO) " +
                    "SELECT CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_HISTORICO_CR_AUTOMATICO, CD_CONVENIO_LANCAMENTO, CD_FUNCIONARIO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " +
                    "CD_LANCAMENTO, @origem, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_EMISSAO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_MOEDA, " +
                    "CASE WHEN X_EXIBIR_NUMERO_NFSE = 1 THEN NR_NUMERO_NFSE ELSE NULL END, DS_ESPECIE, @limite " +
                    "FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = @lancamento; " +
                    "SELECT CD_LANCAMENTO FROM @TITULO_GERADO;",
                    new DataParameter("origem", OrigemDadosNotaFaturamento), new DataParameter("limite", movimentaLimiteCredito),
                    new DataParameter("lancamento", CodigoLancamento)).FirstOrDefault();

                // One instalment row is written per invoice instalment. The join to the new title
                // supplies its wallet and users, and commission starts at 0. With no title,
                // nothing is inserted and the commit below finishes an empty transaction.
                if (codigoTitulo != null)
                    contexto.Execute(
                        "INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, CD_CARTEIRA, NR_PARCELA, CD_USUARIO, CD_USUARIOAT, DT_VENCIMENTO, VL_PARCELA, VL_COMISSAO_PARCELA) " +
                        "SELECT T.CD_LANCAMENTO, T.CD_CARTEIRA, P.NR_PARCELA, T.CD_USUARIO, T.CD_USUARIOAT, P.DT_VENCIMENTO, P.VL_PARCELA, 0 " +
                        "FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS P INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = @titulo " +
                        "WHERE P.CD_LANCAMENTO = @lancamento ORDER BY P.NR_PARCELA",
                        new DataParameter("titulo", codigoTitulo.Value), new DataParameter("lancamento", CodigoLancamento));

                transacao.Commit();
            }
        }

        public override void ExcluirLancamentosFinanceiro()
        {
            using (var contexto = new BancoContexto())
            {
                // The same parameter object serves the count and both deletes.
                var lancamento = new DataParameter("lancamento", CodigoLancamento);
                // Counts settlements across every title linked to the invoice. A single settled
                // instalment on any title blocks the whole removal.
                var baixados = contexto.Query<int>(
                    "SELECT COUNT(*) FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS B INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = B.CD_LANCAMENTO " +
                    "WHERE T.CD_NOTA_FATURAMENTO = @lancamento", lancamento).First();
                // This check runs before the transaction opens, so nothing is deleted when it
                // throws.
                if (baixados > 0)
                    throw new TituloBaixadoExcecao($"O lançamento {CodigoLancamento} possui títulos a receber baixados; estorne as baixas antes de excluir o financeiro.");

                using (var transacao = contexto.BeginTransaction())
                {
                    // Instalments are found only through the join to their titles. They must go
                    // first, because once the titles are deleted this join matches nothing.
                    contexto.Execute("DELETE P FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS P INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER T ON T.CD_LANCAMENTO = P.CD_LANCAMENTO " +
                                     "WHERE T.CD_NOTA_FATURAMENTO = @lancamento", lancamento);
                    contexto.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_FATURAMENTO = @lancamento", lancamento);
                    transacao.Commit();
                }
            }
        }
    }
}
