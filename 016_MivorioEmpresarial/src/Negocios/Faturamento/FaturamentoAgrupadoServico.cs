/*
 * Copies raw-material rows from an original service order into a grouped order in one INSERT ...
 * SELECT, run through the statically imported Executar and P helpers of SqlNegocios. The copied
 * rows are the original order's rows for one linked material.
 */
using Mivorio.Empresarial.DBO;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>Grouping of service orders into one (frm_Ordem_Servico_Agrupamento).</summary>
    public class FaturamentoAgrupadoServico
    {
        private readonly IRepositorioBase _repositorio;

        public FaturamentoAgrupadoServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>
        /// Copies the raw material the original order linked to the product (CD_MATERIAL_VINCULADO) into the
        /// grouped order, linked to the grouped order's item, numbered after its raw material.
        /// </summary>
        public void IncluirMateriaPrimaOrdemServicoAgrupado(int codigoOrdem, int codigoItem, int codigoMaterialVinculado, int codigoOrdemOriginal)
        {
            // Each copied row gets the grouped order, the grouped item and fresh dates. Its
            // CD_ITEM is the grouped order's current highest item (0 when it has none) plus its
            // rank by the original CD_ITEM. Example: the grouped order holds items up to 3, and
            // the original has linked rows with items 5 and 7, so they become items 4 and 5. When
            // no row matches, nothing is inserted.
            Executar("INSERT INTO TBL_ORDEM_SERVICO_MATERIA_PRIMA (CD_ORDEM, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, " +
                     "VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO, CD_LOTE, DS_OBS, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, " +
                     "DS_OBS_INTERNA, CD_ALMOXARIFADO, X_PROMOCAO, CD_ITEM_VINCULADO, CD_MATERIAL_VINCULADO) " +
                     "SELECT @ordem, (SELECT ISNULL(MAX(CD_ITEM), 0) FROM TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = @ordem) + ROW_NUMBER() OVER (ORDER BY CD_ITEM), " +
                     "CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, GETDATE(), GETDATE(), CD_LOTE, DS_OBS, " +
                     "CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, DS_OBS_INTERNA, CD_ALMOXARIFADO, X_PROMOCAO, @item, CD_MATERIAL_VINCULADO " +
                     "FROM TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = @original AND CD_MATERIAL_VINCULADO = @vinculado",
                P("ordem", codigoOrdem), P("item", codigoItem), P("original", codigoOrdemOriginal), P("vinculado", codigoMaterialVinculado));
        }
    }
}
