using System.Collections.Generic;
using System.Linq;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Faturamento
{
    /// <summary>
    /// The raw material of service orders (TBL_ORDEM_SERVICO_MATERIA_PRIMA): the components of a product's
    /// technical sheet (TBL_MATERIAIS_FICHA_TECNICA) for an order item, the tread design and cushion of a
    /// retread item, and the raw material copied along with an order.
    /// </summary>
    public class OrdemServicosServico
    {
        private const string InserirMateriaPrima =
            "INSERT INTO TBL_ORDEM_SERVICO_MATERIA_PRIMA (CD_ORDEM, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, " +
            "VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO, CD_ITEM_VINCULADO, CD_MATERIAL_VINCULADO) " +
            "SELECT @ordem, (SELECT ISNULL(MAX(CD_ITEM), 0) + 1 FROM TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = @ordem), @usuario, @usuario, M.CD_MATERIAL, " +
            "M.DS_MATERIAL, M.DS_ABREVIATURA, @quantidade, ISNULL(M.VL_CUSTO_REPOSICAO, 0), ROUND(@quantidade * ISNULL(M.VL_CUSTO_REPOSICAO, 0), 2), GETDATE(), GETDATE(), @item, @produto " +
            "FROM SEL_MATERIAIS M WHERE M.CD_MATERIAL = @material";

        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public OrdemServicosServico(int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>The components of the product's technical sheet and their quantity per unit.</summary>
        public List<MaterialFichaTecnicaOrdemServico> BuscarDadosMaterialFichaTecnica(int codigoMaterial)
        {
            return Consultar<MaterialFichaTecnicaOrdemServico>(
                "SELECT F.CD_MATERIAL AS CodigoMaterial, F.CD_MATERIAL_FICHA_TECNICA AS CodigoMaterialFichaTecnica, M.DS_MATERIAL AS DescricaoMaterial, " +
                "F.NR_QUANTIDADE AS Quantidade FROM TBL_MATERIAIS_FICHA_TECNICA F INNER JOIN TBL_MATERIAIS M ON M.CD_MATERIAL = F.CD_MATERIAL_FICHA_TECNICA " +
                "WHERE F.CD_MATERIAL = @material ORDER BY F.CD_ITEM", P("material", codigoMaterial));
        }

        /// <summary>Adds the components as raw material of the order item, each for its quantity per unit times the item's quantity.</summary>
        public void GerarFichaTecnica(List<MaterialFichaTecnicaOrdemServico> componentes, int codigoOrdem, int codigoItem)
        {
            var quantidadeItem = Consultar<decimal?>("SELECT NR_QUANTIDADE FROM TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = @ordem AND CD_ITEM = @item",
                P("ordem", codigoOrdem), P("item", codigoItem)).FirstOrDefault() ?? 1m;
            foreach (var componente in componentes)
                Inserir(codigoOrdem, codigoItem, componente.CodigoMaterial, componente.CodigoMaterialFichaTecnica, componente.Quantidade * quantidadeItem);
        }

        /// <summary>
        /// The raw material of a retread item (TBL_ORDEM_SERVICO_ITENS.CD_ID): its tread design for the band's
        /// length and its cushion for the cushion's width, replacing those the item had.
        /// </summary>
        public void GerarFichaTecnicaDadosAdicionais(int codigoIdItem)
        {
            var item = Consultar<ItemPreparacaoBanda>(
                "SELECT CD_ORDEM AS Ordem, CD_ITEM AS Item, CD_MATERIAL AS Material, CD_DESENHO_PREPARACAO_BANDA AS Desenho, NR_COMPRIMENTO_PREPARACAO_BANDA AS Comprimento, " +
                "CD_COXIM_PREPARACAO_BANDA AS Coxim, NR_LARGURA_COXIM_PREPARACAO_BANDA AS Largura FROM TBL_ORDEM_SERVICO_ITENS WHERE CD_ID = @id", P("id", codigoIdItem)).FirstOrDefault();
            if (item == null)
                return;

            Executar("DELETE FROM TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = @ordem AND CD_ITEM_VINCULADO = @item AND CD_MATERIAL IN (@desenho, @coxim)",
                P("ordem", item.Ordem), P("item", item.Item), P("desenho", item.Desenho ?? 0), P("coxim", item.Coxim ?? 0));
            if (item.Desenho > 0)
                Inserir(item.Ordem, item.Item, item.Material, item.Desenho.Value, item.Comprimento ?? 0m);
            if (item.Coxim > 0)
                Inserir(item.Ordem, item.Item, item.Material, item.Coxim.Value, item.Largura ?? 0m);
        }

        /// <summary>Copies the raw material of the source order to the new order.</summary>
        public void CopiarMaterialFichaTecnicaOrdemServico(int codigoOrdemOrigem, int codigoOrdemDestino)
        {
            Executar("INSERT INTO TBL_ORDEM_SERVICO_MATERIA_PRIMA (CD_ORDEM, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, " +
                     "VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO, CD_LOTE, DS_OBS, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, " +
                     "DS_OBS_INTERNA, CD_ALMOXARIFADO, X_PROMOCAO, CD_ITEM_VINCULADO, CD_MATERIAL_VINCULADO) " +
                     "SELECT @destino, CD_ITEM, @usuario, @usuario, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, GETDATE(), GETDATE(), CD_LOTE, " +
                     "DS_OBS, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, DS_OBS_INTERNA, CD_ALMOXARIFADO, X_PROMOCAO, CD_ITEM_VINCULADO, " +
                     "CD_MATERIAL_VINCULADO FROM TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = @origem",
                P("destino", codigoOrdemDestino), P("usuario", _codigoUsuario), P("origem", codigoOrdemOrigem));
        }

        private void Inserir(int codigoOrdem, int codigoItem, int codigoProduto, int codigoMaterial, decimal quantidade)
        {
            Executar(InserirMateriaPrima, P("ordem", codigoOrdem), P("usuario", _codigoUsuario), P("quantidade", quantidade),
                P("item", codigoItem), P("produto", codigoProduto), P("material", codigoMaterial));
        }

        private class ItemPreparacaoBanda
        {
            public int Ordem { get; set; }
            public int Item { get; set; }
            public int Material { get; set; }
            public int? Desenho { get; set; }
            public decimal? Comprimento { get; set; }
            public int? Coxim { get; set; }
            public decimal? Largura { get; set; }
        }
    }

    /// <summary>A component of a product's technical sheet and its quantity per unit of the product.</summary>
    public class MaterialFichaTecnicaOrdemServico
    {
        public int CodigoMaterial { get; set; }
        public int CodigoMaterialFichaTecnica { get; set; }
        public string DescricaoMaterial { get; set; }
        public decimal Quantidade { get; set; }
    }
}
