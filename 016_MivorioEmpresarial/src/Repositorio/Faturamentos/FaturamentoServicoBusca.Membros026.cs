using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.Entities.Faturamento.Nota_Fiscal;
using Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas;

namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>A serial number given out on a sales invoice (TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE).</summary>
    public class NotaFiscalItemNumeroSerie
    {
        public int CodigoLancamento { get; set; }
        public int CodigoItem { get; set; }
        public int CodigoMaterial { get; set; }
        public string DescricaoNumeroSerie { get; set; }
    }

    public partial class FaturamentoServicoBusca
    {
        /// <summary>The invoice's item of the material as the army's traffic guide takes it; null when none.</summary>
        public NotaFiscalItemArmamento BuscarNotaFiscalItemMaterial(int codigoMaterial, int codigoLancamento)
        {
            return _contexto.Query<NotaFiscalItemArmamento>(string.Format(BuscarOutrasNotasServico.SqlItemArmamento, "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO"),
                new DataParameter("material", codigoMaterial), new DataParameter("lancamento", codigoLancamento)).FirstOrDefault();
        }

        /// <summary>Every serial number the sales invoices gave out.</summary>
        public List<NotaFiscalItemNumeroSerie> ObterItensNotaFaturamentoPorNumeroSerie()
        {
            return _contexto.Query<NotaFiscalItemNumeroSerie>(
                "SELECT CD_LANCAMENTO AS CodigoLancamento, CD_ITEM AS CodigoItem, CD_MATERIAL AS CodigoMaterial, DS_NR_SERIE AS DescricaoNumeroSerie FROM TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE").ToList();
        }
    }
}
