using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    public partial class ItemLancamentoServico
    {
        /// <summary>
        /// The duty-free shop's note for the other note's item of the lot: the lot's entry documents (TBL_LOTES_NOTAS_FISCAIS.NR_DOCUMENTO) with
        /// their quantities, as "Lote L - Doc(s): D (Q)"; empty when the lot has none.
        /// </summary>
        public string RetornarObservacaoTalroLixOutrasNotas(int codigoFilial, int codigoEmpresa, int codigoMaterial, int codigoLote, int codigoNota)
        {
            using (var contexto = new BancoContexto())
            {
                var documentos = contexto.Query<string>(
                    "SELECT CONVERT(VARCHAR(60), NR_DOCUMENTO) + ' (' + CONVERT(VARCHAR(30), ISNULL(NR_QUANTIDADE, 0)) + ')' FROM TBL_LOTES_NOTAS_FISCAIS WHERE CD_LOTE = @lote ORDER BY CD_ITEM",
                    new DataParameter("lote", codigoLote)).ToList();
                return documentos.Count == 0 ? "" : $"Lote {codigoLote} - Doc(s): {string.Join(", ", documentos)}";
            }
        }
    }
}
