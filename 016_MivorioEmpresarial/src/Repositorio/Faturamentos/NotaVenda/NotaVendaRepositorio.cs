using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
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

        /// <summary>
        /// Gives the item (CD_ID) of the note table (TBL_NOTAS_FATURAMENTO_ITENS or TBL_NOTAS_EMITIDAS_ITENS) the chosen
        /// nature of operation and its ICMS rate, as the future-delivery screen changes it.
        /// </summary>
        public void AtualizaCmeItemEntregaFutura(string tabela, int codigoCme, string descricaoCme, int codigoItem, double aliquotaIcms)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute($"UPDATE DBO.{tabela} SET CD_CME = @cme, DS_CME = @descricao, AL_ICMS = @aliquota WHERE CD_ID = @item",
                    new LinqToDB.Data.DataParameter("cme", codigoCme), new LinqToDB.Data.DataParameter("descricao", descricaoCme ?? ""),
                    new LinqToDB.Data.DataParameter("aliquota", aliquotaIcms), new LinqToDB.Data.DataParameter("item", codigoItem));
        }
    }
}
