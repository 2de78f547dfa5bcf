/*
 * Recalculates and stores the ICMS ST refund of one note's items with a single UPDATE, and lists a
 * branch's notes of a period whose refund may be recalculated. CalcularRessarcimentoICMSST picks
 * the item and header tables by origin. The two search methods return code and branch pairs that
 * match its parameters, through the shared private Buscar.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Enumerador;

namespace Mivorio.Empresarial.Servico.Faturamento
{
    /// <summary>A note whose ICMS ST refund is (re)calculated.</summary>
    public class NotaRessarcimentoICMSST
    {
        public int CodigoNota { get; set; }
        public int CodigoFilial { get; set; }
    }

    /// <summary>
    /// The ICMS ST refund of an outgoing note's items: each item takes the ST paid per unit on the material's latest entry
    /// (TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.VL_ICMS_SUBST over NR_QUANTIDADE, same branch, entered up to the note's date) times its quantity,
    /// and keeps which entry item it came from (VL_RESSARCIMENTO_ICMS_SUBST, CD_NOTA_ENTRADA_RESSARCIMENTO, CD_ITEM_NOTA_ENTRADA_RESSARCIMENTO),
    /// on the sales invoice items (TBL_NOTAS_FATURAMENTO_ITENS) or on the other notes' items (TBL_NOTAS_EMITIDAS_ITENS).
    /// </summary>
    public class CalculoRessarcimentoICMSST
    {
        public void CalcularRessarcimentoICMSST(int codigoNota, int codigoFilial, OrigemCalculoRessarcimentoICMSST origem)
        {
            // Only the paraNota origin uses the sales invoice tables keyed by CD_LANCAMENTO; any
            // other origin uses the other notes' tables keyed by CD_NOTA.
            var venda = origem == OrigemCalculoRessarcimentoICMSST.paraNota;
            var itens = venda ? "TBL_NOTAS_FATURAMENTO_ITENS" : "TBL_NOTAS_EMITIDAS_ITENS";
            var chave = venda ? "CD_LANCAMENTO" : "CD_NOTA";
            var cabecalho = venda ? "TBL_NOTAS_FATURAMENTO" : "TBL_NOTAS_EMITIDAS";
            // Example: a latest entry with VL_ICMS_SUBST 30 over NR_QUANTIDADE 12 gives 2.5 per
            // unit, so an item of quantity 4 stores ROUND(2.5 * 4, 2) = 10.00. NULLIF turns a zero
            // entry quantity into NULL, and ISNULL turns that into 0. An item with no matching
            // entry is kept by OUTER APPLY with NULL columns, so it gets 0 and NULL entry codes.
            // Earlier values are always overwritten, and entries on the same date go by the
            // highest CD_ENTRADA.
            using (var contexto = new BancoContexto())
                contexto.Execute(
                    $"UPDATE I SET VL_RESSARCIMENTO_ICMS_SUBST = ROUND(ISNULL(E.VL_ICMS_SUBST / NULLIF(E.NR_QUANTIDADE, 0), 0) * I.NR_QUANTIDADE, 2), " +
                    $"CD_NOTA_ENTRADA_RESSARCIMENTO = E.CD_ENTRADA, CD_ITEM_NOTA_ENTRADA_RESSARCIMENTO = E.CD_ITEM FROM {itens} I " +
                    $"INNER JOIN {cabecalho} N ON N.{chave} = I.{chave} " +
                    "OUTER APPLY (SELECT TOP 1 EI.CD_ENTRADA, EI.CD_ITEM, EI.VL_ICMS_SUBST, EI.NR_QUANTIDADE FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS EI " +
                    "INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA EN ON EN.CD_ENTRADA = EI.CD_ENTRADA WHERE EI.CD_MATERIAL = I.CD_MATERIAL AND EN.CD_FILIAL = @filial " +
                    "AND EN.DT_ENTRADA <= N.DT_EMISSAO AND ISNULL(EI.VL_ICMS_SUBST, 0) > 0 ORDER BY EN.DT_ENTRADA DESC, EI.CD_ENTRADA DESC) E " +
                    $"WHERE I.{chave} = @nota",
                    new DataParameter("filial", codigoFilial), new DataParameter("nota", codigoNota));
        }

        /// <summary>
        /// The sales invoices (TBL_NOTAS_FATURAMENTO) of the company and branch issued in the
        /// period, as CD_LANCAMENTO and CD_FILIAL pairs.
        /// </summary>
        public List<NotaRessarcimentoICMSST> BuscarNotasVendaAntigasCalcularRessarcimento(DateTime dataInicial, DateTime dataFinal, int codigoEmpresa, int codigoFilial)
        {
            return Buscar("SELECT CD_LANCAMENTO AS CodigoNota, CD_FILIAL AS CodigoFilial FROM TBL_NOTAS_FATURAMENTO", dataInicial, dataFinal, codigoEmpresa, codigoFilial);
        }

        /// <summary>
        /// The same for TBL_NOTAS_EMITIDAS, keyed by CD_NOTA.
        /// </summary>
        public List<NotaRessarcimentoICMSST> BuscarOutrasNotasAntigasCalcularRessarcimento(DateTime dataInicial, DateTime dataFinal, int codigoEmpresa, int codigoFilial)
        {
            return Buscar("SELECT CD_NOTA AS CodigoNota, CD_FILIAL AS CodigoFilial FROM TBL_NOTAS_EMITIDAS", dataInicial, dataFinal, codigoEmpresa, codigoFilial);
        }

        /// <summary>
        /// The selection must stop before a WHERE, since the filter is appended to it. Both dates
        /// are cut to their day and the emission is compared as a date, so BETWEEN the 1st and the
        /// 31st also takes a note issued at 18:00 on the 31st.
        /// </summary>
        private static List<NotaRessarcimentoICMSST> Buscar(string selecao, DateTime dataInicial, DateTime dataFinal, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<NotaRessarcimentoICMSST>(selecao + " WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND CONVERT(DATE, DT_EMISSAO) BETWEEN @inicio AND @fim",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial),
                    new DataParameter("inicio", dataInicial.Date), new DataParameter("fim", dataFinal.Date)).ToList();
        }
    }
}
