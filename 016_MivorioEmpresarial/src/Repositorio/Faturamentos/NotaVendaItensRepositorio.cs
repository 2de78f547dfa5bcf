/*
 * Reads the per-item figures used to compute an item's value for a note. Two repositories differ
 * only in the items table they pass to one shared query builder: sales-invoice items or other
 * issued notes' items. Both keep the context they are given and run the query on it, so the caller
 * owns that context's lifetime.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Faturamento;
using Mivorio.Empresarial.Repositorio.Interfaces;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>Items of sales invoices (TBL_NOTAS_FATURAMENTO_ITENS).</summary>
    public class NotaVendaItensRepositorio : INotaVendaItensRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public NotaVendaItensRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public IEnumerable<DadosCalcularValorItem> ObterTodosDadosCalculoValorItem(int codigoNota)
        {
            return ItensNota.Obter(_contexto, "TBL_NOTAS_FATURAMENTO_ITENS", codigoNota);
        }
    }

    /// <summary>Items of other issued invoices (TBL_NOTAS_EMITIDAS_ITENS).</summary>
    public class OutrasNotasEmitidasItensRepositorio : IOutrasNotasEmitidasItensRepositorio
    {
        private readonly BancoContextoBase _contexto;

        public OutrasNotasEmitidasItensRepositorio(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public IEnumerable<DadosCalcularValorItem> ObterTodosDadosCalculoValorItem(int codigoNota)
        {
            return ItensNota.Obter(_contexto, "TBL_NOTAS_EMITIDAS_ITENS", codigoNota);
        }
    }

    internal static class ItensNota
    {
        public static List<DadosCalcularValorItem> Obter(BancoContextoBase contexto, string tabela, int codigoNota)
        {
            // COALESCE turns null discount, taxes and charges into 0, so callers can add them
            // without null checks; quantity and unit price are not coalesced. The table name is
            // spliced into the SQL text, while the note code is bound as a parameter.
            var sql = "SELECT CD_ITEM AS CodigoItem, NR_QUANTIDADE AS Quantidade, VL_UNITARIO AS ValorUnitario, COALESCE(VL_DESCONTO, 0) AS ValorDesconto, " +
                      "COALESCE(VL_IPI, 0) AS ValorIpi, COALESCE(VL_ICMS_SUBST, 0) AS ValorIcmsSubst, COALESCE(VL_FCP_ST, 0) AS ValorFcpSt, COALESCE(VL_FRETE, 0) AS ValorFrete, " +
                      $"COALESCE(VL_SEGURO, 0) AS ValorSeguro, COALESCE(VL_OUTRAS, 0) AS ValorOutras FROM {tabela} WHERE CD_LANCAMENTO = @nota ORDER BY CD_ITEM";
            // ToList reads all rows at once, ordered by CD_ITEM; a note with no items gives an
            // empty list.
            return contexto.Consultar<DadosCalcularValorItem>(sql, new DataParameter("nota", codigoNota)).ToList();
        }
    }
}
