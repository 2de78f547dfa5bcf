using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Servico.Faturamento.ValidaNF
{
    /// <summary>An item of a sales note as the check before the NF-e reads it.</summary>
    public class ItemNotaFiscalValidacao
    {
        public int CodigoItem { get; set; }
        public string DescricaoMaterial { get; set; }
        public int? CodigoCme { get; set; }
        public decimal? Quantidade { get; set; }
        public decimal? ValorTotal { get; set; }
    }

    /// <summary>
    /// The check of a sales note's items (TBL_NOTAS_FATURAMENTO_ITENS) before its NF-e is generated: the note
    /// must have items, and every item a nature of operation (CD_CME) and a quantity and total above zero.
    /// </summary>
    public static class NotaFiscalVendaServico
    {
        /// <summary>Tells the user something (a message box).</summary>
        public static System.Action<string> Avisar { get; set; } =
            mensagem => MessageBox.Show(mensagem, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);

        /// <summary>True when the note's items may go into the NF-e; otherwise the user is told which items fail and False is returned.</summary>
        public static bool ValidarItensNotaFiscal(string codigoLancamento)
        {
            if (!int.TryParse(codigoLancamento?.Trim(), out var lancamento)) return false;

            List<ItemNotaFiscalValidacao> itens;
            using (var contexto = new BancoContexto())
                itens = contexto.Query<ItemNotaFiscalValidacao>(
                    "SELECT CD_ITEM AS CodigoItem, DS_MATERIAL AS DescricaoMaterial, CD_CME AS CodigoCme, NR_QUANTIDADE AS Quantidade, VL_TOTAL AS ValorTotal " +
                    "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = @lancamento ORDER BY CD_ITEM",
                    new DataParameter("lancamento", lancamento)).ToList();

            if (itens.Count == 0)
            {
                Avisar("O Lançamento não possui Itens. Processo não pode ser Realizado.");
                return false;
            }

            var semCme = itens.Where(i => (i.CodigoCme ?? 0) == 0).ToList();
            if (semCme.Count > 0)
            {
                Avisar("Existe(m) Item(ns) sem CME no Lançamento Atual. Processo não pode ser Realizado:\n" +
                       string.Join("\n", semCme.Select(i => $"Item {i.CodigoItem} - {i.DescricaoMaterial}")));
                return false;
            }

            var semValor = itens.Where(i => (i.Quantidade ?? 0) <= 0 || (i.ValorTotal ?? 0) <= 0).ToList();
            if (semValor.Count > 0)
            {
                Avisar("Existe(m) Item(ns) sem Quantidade ou Valor no Lançamento Atual. Processo não pode ser Realizado:\n" +
                       string.Join("\n", semValor.Select(i => $"Item {i.CodigoItem} - {i.DescricaoMaterial}")));
                return false;
            }

            return true;
        }
    }
}
