using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.NotaVenda
{
    /// <summary>The sales invoices (TBL_NOTAS_FATURAMENTO) and their items, read by launch code.</summary>
    public class NotaVendaRepositorio
    {
        /// <summary>The callers hand in the program's repository; the rows are read through the data
        /// context on the program's connection entry.</summary>
        public NotaVendaRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The invoice with that launch code, or null.</summary>
        public NotaFiscal ObterNotaVenda(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscal>().FirstOrDefault(x => x.Codigo == codigoLancamento);
        }

        /// <summary>The invoice's items (TBL_NOTAS_FATURAMENTO_ITENS by CD_LANCAMENTO).</summary>
        public List<NotaFiscalItens> ObterNotaVendaItens(int codigoLancamento)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<NotaFiscalItens>().Where(x => x.CodigoLancamento == codigoLancamento).OrderBy(x => x.CodigoItem).ToList();
        }
    }
}
