using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The material's lots with stock, the lot queries of the sales, stock and import screens.</summary>
    public partial class MaterialRepositorio
    {
        /// <summary>
        /// The material's lot in the company's branch: of the branch's lots (TBL_LOTES), the one holding most of the
        /// material's stock (entries less exits of TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES); 0 when none holds it. As with the
        /// default warehouse (AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial), the screens then leave the lot blank.
        /// </summary>
        public int OterCodigoLotePadraoMaterial(int codigoMaterial, int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>(
                    "SELECT K.CD_LOTE FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES K INNER JOIN TBL_LOTES L ON L.CD_LOTE = K.CD_LOTE " +
                    "WHERE K.CD_MATERIAL = @material AND L.CD_EMPRESA = @empresa AND L.CD_FILIAL = @filial " +
                    "GROUP BY K.CD_LOTE HAVING SUM(K.NR_ENTRADA) - SUM(K.NR_SAIDA) > 0 " +
                    "ORDER BY SUM(K.NR_ENTRADA) - SUM(K.NR_SAIDA) DESC, K.CD_LOTE",
                    new DataParameter("material", codigoMaterial), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial))
                    .FirstOrDefault();
        }

        /// <summary>
        /// The branch's lots of the material that still hold stock, the first registered (lowest CD_LOTE) first, leaving
        /// out the lots named in lotesIndisponiveis (a comma-separated list of CD_LOTE, as the caller's SQL takes it;
        /// blank for none). Funcoes.BuscarLoteDataMaisAntiga takes the first when no lot has the configured date.
        /// </summary>
        public List<LoteDisponivel> BuscarLoteComCadastroMaisAntigo(int codigoFilial, int codigoEmpresa, string lotesIndisponiveis, int codigoMaterial)
        {
            var indisponiveis = (lotesIndisponiveis ?? "").Split(',').Select(l => l.Trim()).Where(l => l != "")
                .Select(l => int.TryParse(l, out var codigo) ? codigo : (int?)null).Where(c => c != null).Select(c => c.Value).ToList();
            using (var contexto = new BancoContexto())
            {
                var lotes = contexto.Query<LoteDisponivel>(
                    "SELECT L.CD_LOTE, L.DS_LOTE FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES K INNER JOIN TBL_LOTES L ON L.CD_LOTE = K.CD_LOTE " +
                    "WHERE K.CD_MATERIAL = @material AND L.CD_EMPRESA = @empresa AND L.CD_FILIAL = @filial " +
                    "GROUP BY L.CD_LOTE, L.DS_LOTE HAVING SUM(K.NR_ENTRADA) - SUM(K.NR_SAIDA) > 0 ORDER BY L.CD_LOTE",
                    new DataParameter("material", codigoMaterial), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial))
                    .Where(l => !indisponiveis.Contains(l.CD_LOTE)).ToList();
                return lotes.Count == 0 ? null : lotes.Take(1).ToList();
            }
        }

        /// <summary>
        /// The lots' stock as the material history's lot tab shows it, from the lot stock view
        /// (SEL_CONSULTA_ESTOQUE_KARDEX_LOTES, read under the name TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES that the screen's
        /// condition names), filtered by the screen's condition.
        /// </summary>
        public List<EstoqueLote> ObterEstoqueLotes(string condicionais)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<EstoqueLote>(
                    "SELECT CD_LOTE, DS_LOTE, DT_FABRICACAO, DT_VENCIMENTO, VL_MINIMO_VENDA, NR_LOTE_ORIGINAL, DS_FORNECEDOR, VL_VENDA, " +
                    "NR_ESTOQUE, NR_QUANTIDADE_REQUISICAO, NR_QUANTIDADE_PEDIDOS, NR_QUANTIDADE_ORCAMENTOS, NR_ESTOQUE_TOTAL, " +
                    "CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO " +
                    "FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_LOTES AS TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE " + condicionais +
                    " ORDER BY CD_MATERIAL, CD_LOTE").ToList();
        }

        /// <summary>Writes the average cost onto the material's items of the invoice (TBL_NOTAS_FATURAMENTO_ITENS.VL_CUSTO_MEDIO).</summary>
        public void AlterarCustoMedioItemLancamento(int codigoLancamento, int codigoMaterial, decimal custoMedio)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_CUSTO_MEDIO = @custo WHERE CD_LANCAMENTO = @lancamento AND CD_MATERIAL = @material",
                    new DataParameter("custo", custoMedio), new DataParameter("lancamento", codigoLancamento), new DataParameter("material", codigoMaterial));
        }

        /// <summary>
        /// The user's service items of the import work table (TMP_NFE_IMPORTAR_ITENS): each row's identity (CD_ID) and the
        /// system's service linked to it (CD_MATERIAL_VINCULADO).
        /// </summary>
        public List<ItemImportacaoTemporario> ObterItensTabelaTemporaria(int codigoUsuario)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<ItemImportacaoTemporario>(
                    "SELECT CD_ID AS Codigo, CD_MATERIAL_VINCULADO AS CodigoServicoSistema FROM TMP_NFE_IMPORTAR_ITENS WHERE CD_USUARIO = @usuario ORDER BY CD_ID",
                    new DataParameter("usuario", codigoUsuario)).ToList();
        }

        /// <summary>The products of the other note (TBL_NOTAS_EMITIDAS_ITENS), in item order, to be turned into a sales note.</summary>
        public List<MaterialConsumoItens> ObterMaterialItensVenda(int codigoNota)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<MaterialConsumoItens>(
                    "SELECT I.CD_ITEM AS CodigoItem, I.CD_MATERIAL AS CodigoMaterial, M.DS_MATERIAL AS DescricaoMaterial, I.NR_QUANTIDADE AS NumeroQuantidadeApontada, " +
                    "I.VL_UNITARIO AS ValorUnitario, I.VL_TOTAL AS ValorTotal " +
                    "FROM TBL_NOTAS_EMITIDAS_ITENS I LEFT JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_NOTA = @nota ORDER BY I.CD_ITEM",
                    new DataParameter("nota", codigoNota)).ToList();
        }
    }

    /// <summary>A lot that still holds stock; its members carry the column names the callers read late-bound.</summary>
    public class LoteDisponivel
    {
        public int CD_LOTE { get; set; }
        public string DS_LOTE { get; set; }
    }

    /// <summary>One item of the import work table: its identity and the linked system service.</summary>
    public class ItemImportacaoTemporario
    {
        public int Codigo { get; set; }
        public string CodigoServicoSistema { get; set; }
    }

    /// <summary>One lot's stock line of the material history (the grid's columns are bound to these names).</summary>
    public class EstoqueLote
    {
        [Column("CD_LOTE")] public int CodigoLote { get; set; }
        [Column("DS_LOTE")] public string DescricaoLote { get; set; }
        [Column("DT_FABRICACAO")] public System.DateTime? DataFabricacao { get; set; }
        [Column("DT_VENCIMENTO")] public System.DateTime? DataVencimento { get; set; }
        [Column("VL_MINIMO_VENDA")] public decimal? ValorMinimoVenda { get; set; }
        [Column("NR_LOTE_ORIGINAL")] public string NumeroLoteOriginal { get; set; }
        [Column("DS_FORNECEDOR")] public string Fornecedor { get; set; }
        [Column("VL_VENDA")] public decimal? ValorVenda { get; set; }
        [Column("NR_ESTOQUE")] public decimal? QuantidadeDisponivel { get; set; }
        [Column("NR_QUANTIDADE_REQUISICAO")] public decimal? QuantidadeRequisicao { get; set; }
        [Column("NR_QUANTIDADE_PEDIDOS")] public decimal? QuantidadePedidos { get; set; }
        [Column("NR_QUANTIDADE_ORCAMENTOS")] public decimal? QuantidadeOrcamentos { get; set; }
        [Column("NR_ESTOQUE_TOTAL")] public decimal? QuantidadeTotal { get; set; }
        [Column("CD_SAFRA")] public int? CD_SAFRA { get; set; }
        [Column("DS_SAFRA")] public string DS_SAFRA { get; set; }
        [Column("DS_ESPECIE")] public string DS_ESPECIE { get; set; }
        [Column("DS_PENEIRA")] public string DS_PENEIRA { get; set; }
        [Column("DS_CERTIFICADO")] public string DS_CERTIFICADO { get; set; }
    }
}
