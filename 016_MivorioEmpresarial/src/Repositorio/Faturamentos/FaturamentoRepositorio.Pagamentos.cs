using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Faturamento;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>The payment terms and the payments of the sales documents.</summary>
    public partial class FaturamentoRepositorio
    {
        // Each document's instalments (keyed by the document's code column) and its payment lines
        // (keyed by CD_LANCAMENTO), as 026's own deletions of a document remove them.
        private static readonly Dictionary<OrigemPagamento, (string Parcelas, string ChaveParcelas, string Pagamentos)> TabelasPagamento =
            new Dictionary<OrigemPagamento, (string, string, string)>
            {
                { OrigemPagamento.Pedido, ("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO", "TBL_PEDIDOS_FORMAS_PAGAMENTO") },
                { OrigemPagamento.Orcamento, ("TBL_ORCAMENTOS_PARCELAS", "CD_ORCAMENTO", "TBL_ORCAMENTOS_FORMAS_PAGAMENTO") },
                { OrigemPagamento.OrdemServico, ("TBL_ORDEM_SERVICO_PARCELAS", "CD_ORDEM", "TBL_ORDEM_SERVICO_FORMAS_PAGAMENTO") },
                { OrigemPagamento.Faturamento, ("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO") },
                { OrigemPagamento.NotaFiscal, ("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO") },
            };

        public FaturamentoRepositorio()
        {
        }

        /// <summary>The callers hand in the program's repository (or the login's ADODB one); the rows
        /// are read and written through the data context on the program's connection entry.</summary>
        public FaturamentoRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The payment term, or null.</summary>
        public FormaPagamento ObterFormaPagamento(int codigoFormaPagamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<FormaPagamento>().FirstOrDefault(f => f.Codigo == codigoFormaPagamento);
        }

        /// <summary>
        /// Removes the document's instalments and payment lines (after an instalment below the
        /// term's minimum, or a change of term), in one transaction.
        /// </summary>
        public void RemoverPagamentos(OrigemPagamento origem, int codigoLancamento)
        {
            if (!TabelasPagamento.TryGetValue(origem, out var tabelas))
                throw new NotSupportedException($"Pagamentos da origem {origem} não são removidos por este repositório.");

            using (var contexto = new BancoContexto())
            using (var transacao = contexto.BeginTransaction())
            {
                var codigo = new DataParameter("codigo", codigoLancamento);
                contexto.Execute($"DELETE FROM {tabelas.Parcelas} WHERE {tabelas.ChaveParcelas} = @codigo", codigo);
                contexto.Execute($"DELETE FROM {tabelas.Pagamentos} WHERE CD_LANCAMENTO = @codigo", codigo);
                transacao.Commit();
            }
        }
    }
}
