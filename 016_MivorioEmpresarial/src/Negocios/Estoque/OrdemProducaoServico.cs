using System;
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Materiais;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>
    /// Production orders (TBL_ORDEM_PRODUCAO): what an order produces and consumes, the materials' technical
    /// sheets, the child orders still open, the stock the other open orders hold, and the split of an added
    /// cost (TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS) over the produced items and its accounting entry.
    /// </summary>
    public class OrdemProducaoServico
    {
        private const int StatusFinalizada = 2;

        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;
        private readonly IRepositorioBase _repositorio;

        public OrdemProducaoServico(int codigoUsuario, int codigoFilial, int codigoEmpresa, IRepositorioBase repositorio)
        {
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
            _repositorio = repositorio;
        }

        /// <summary>The materials the order produces, with their quantities added up.</summary>
        public List<MaterialProduzidoOrdemProducao> BuscarMaterialProduzido(int codigoOrdem)
        {
            return Consultar<MaterialProduzidoOrdemProducao>(
                "SELECT CD_MATERIAL AS CodigoMaterial, MAX(DS_MATERIAL) AS DescricaoMaterial, SUM(NR_QUANTIDADE_PRODUZIDA) AS QuantidadeProduzida " +
                "FROM TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = @ordem GROUP BY CD_MATERIAL", P("ordem", codigoOrdem));
        }

        /// <summary>The order's consumption lines of the material.</summary>
        public List<MaterialConsumo> BuscarOrdemProducaoConsumo(int codigoMaterial, int codigoOrdem)
        {
            return Consultar<MaterialConsumo>(
                "SELECT CD_ID AS Codigo, CD_ENTRADA AS CodigoOrdemProducao, CD_MATERIAL AS CodigoMaterial, DS_MATERIAL AS DescricaoMaterial, " +
                "ISNULL(CD_LOTE, 0) AS CodigoLote, ISNULL(NR_QUANTIDADE_APONTADA, 0) AS NumeroQuantidadeApontada " +
                "FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = @ordem AND CD_MATERIAL = @material", P("ordem", codigoOrdem), P("material", codigoMaterial));
        }

        /// <summary>The components of the material's technical sheet.</summary>
        public List<BD.Tabelas.Materiais.MateriaisFichaTecnica> BuscarMateriasFichaTecnica(int codigoMaterial)
        {
            using (var contexto = new BD.BancoContexto())
                return contexto.GetTable<BD.Tabelas.Materiais.MateriaisFichaTecnica>().Where(f => f.CodigoMaterial == codigoMaterial).OrderBy(f => f.CodigoItem).ToList();
        }

        /// <summary>The material (TBL_MATERIAIS); null when there is none.</summary>
        public BD.Tabelas.Material BuscarMaterial(int codigoMaterial)
        {
            using (var contexto = new BD.BancoContexto())
                return contexto.BuscarUmRegistro<BD.Tabelas.Material>(m => m.Codigo == codigoMaterial);
        }

        /// <summary>The material is a service (TBL_MATERIAIS.X_SERVICO), which keeps no stock.</summary>
        public bool BuscarTipoMaterial(int codigoMaterial)
        {
            return Consultar<bool?>("SELECT X_SERVICO FROM TBL_MATERIAIS WHERE CD_MATERIAL = @material", P("material", codigoMaterial)).FirstOrDefault() ?? false;
        }

        /// <summary>The orders derived from this one (TBL_ORDEM_PRODUCAO.CD_ORDEM_PRODUCAO) that are not finished.</summary>
        public List<int> BuscarOrdensFilhasPendentes(int codigoOrdem)
        {
            return Consultar<int>("SELECT CD_ENTRADA FROM TBL_ORDEM_PRODUCAO WHERE CD_ORDEM_PRODUCAO = @ordem AND ISNULL(CD_STATUS, 0) <> @finalizada ORDER BY CD_ENTRADA",
                P("ordem", codigoOrdem), P("finalizada", StatusFinalizada));
        }

        /// <summary>
        /// Whether the quantity can be pointed: the material's stock in the branch (or in the lot, when lots are
        /// kept) less what the other open orders of the branch still have to consume must cover it.
        /// </summary>
        public DadosEstoqueOrdemProducao ValidarEstoqueDisponivelOrdemProducao(int codigoOrdem, int codigoMaterial, int codigoItem, int quantidade, bool controlaLote, int codigoLote)
        {
            var porLote = controlaLote && codigoLote > 0;
            var estoque = porLote
                ? Consultar<decimal?>("SELECT SUM(CASE WHEN X_ENTRADA = 1 THEN NR_QUANTIDADE ELSE -NR_QUANTIDADE END) FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES " +
                                      "WHERE CD_MATERIAL = @material AND CD_LOTE = @lote AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    P("material", codigoMaterial), P("lote", codigoLote), P("empresa", _codigoEmpresa), P("filial", _codigoFilial)).FirstOrDefault()
                : Consultar<decimal?>("SELECT NR_ESTOQUE FROM SEL_CONSULTA_ESTOQUE_KARDEX WHERE CD_MATERIAL = @material AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    P("material", codigoMaterial), P("empresa", _codigoEmpresa), P("filial", _codigoFilial)).FirstOrDefault();
            var pendente = Consultar<decimal?>(
                "SELECT SUM(C.NR_QUANTIDADE_APONTADA) FROM TBL_ORDEM_PRODUCAO_CONSUMO C INNER JOIN TBL_ORDEM_PRODUCAO O ON O.CD_ENTRADA = C.CD_ENTRADA " +
                "WHERE C.CD_MATERIAL = @material AND O.CD_FILIAL = @filial AND ISNULL(O.CD_STATUS, 0) <> @finalizada " +
                "AND NOT (C.CD_ENTRADA = @ordem AND C.CD_ITEM = @item)" + (porLote ? " AND C.CD_LOTE = @lote" : ""),
                P("material", codigoMaterial), P("filial", _codigoFilial), P("finalizada", StatusFinalizada), P("ordem", codigoOrdem), P("item", codigoItem),
                P("lote", codigoLote)).FirstOrDefault() ?? 0m;
            var atual = estoque ?? 0m;
            return new DadosEstoqueOrdemProducao
            {
                EstoqueAtualMaterial = atual,
                EstoqueOrdemProducaoPendente = pendente,
                EstoquePermitido = atual - pendente >= quantidade,
            };
        }

        /// <summary>
        /// Splits the added cost's value over the order's produced items in proportion to their quantities
        /// (one TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS line per item, replacing an earlier split of that cost).
        /// </summary>
        public void RatearCustoAgregadoOrdemProducao(int codigoOrdem, decimal valorCusto, int codigoCustoAgregado)
        {
            var itens = Consultar<ItemProduzido>("SELECT CD_ITEM AS Item, ISNULL(NR_QUANTIDADE_PRODUZIDA, 0) AS Quantidade FROM TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = @ordem ORDER BY CD_ITEM",
                P("ordem", codigoOrdem));
            var total = itens.Sum(i => i.Quantidade);
            if (total <= 0)
                return;

            Executar("DELETE FROM TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS WHERE CD_ORDEM_PRODUCAO = @ordem AND CD_CUSTO_AGREGADO = @custo",
                P("ordem", codigoOrdem), P("custo", codigoCustoAgregado));
            var restante = valorCusto;
            for (var i = 0; i < itens.Count; i++)
            {
                var percentual = Math.Round(itens[i].Quantidade / total * 100, 4);
                // The last item takes what rounding left, so the lines add up to the cost.
                var valor = i == itens.Count - 1 ? restante : Math.Round(valorCusto * itens[i].Quantidade / total, 2);
                restante -= valor;
                Executar("INSERT INTO TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS (CD_CUSTO_AGREGADO, CD_ORDEM_PRODUCAO, CD_PRODUTO_PRODUZIDO, PR_CUSTO, VL_CUSTO) " +
                         "VALUES (@custo, @ordem, @item, @percentual, @valor)",
                    P("custo", codigoCustoAgregado), P("ordem", codigoOrdem), P("item", itens[i].Item), P("percentual", percentual), P("valor", valor));
            }
        }

        /// <summary>
        /// The accounting entry of the added cost (TBL_CONTABIL_LANCAMENTOS_CTB): the debit and credit accounts of
        /// the line of the order's accounting table (TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO) with the standard
        /// history given, for the cost's value, dated today; nothing when the table has no such line.
        /// </summary>
        public void ContabilizarCustoAgregadoOrdemProducao(int codigoOrdem, decimal valorCusto, int codigoCustoAgregado, int codigoHistoricoPadrao)
        {
            Executar("INSERT INTO TBL_CONTABIL_LANCAMENTOS_CTB (CD_EMPRESA, CD_FILIAL, CD_LANCAMENTO, NR_PARCELA, CD_ENTIDADE, DT_LANCAMENTO, CD_CONTA_DEBITO, " +
                     "CD_CONTA_CREDITO, CD_HISTORICO, VL_VALOR, NR_DOCUMENTO, DS_COMPLEMENTO) " +
                     "SELECT TOP 1 @empresa, @filial, @ordem, 1, ISNULL(O.CD_CLIENTE, 0), CONVERT(DATE, GETDATE()), C.CD_CONTA_DEBITO, C.CD_CONTA_CREDITO, " +
                     "C.CD_HISTORICO_PADRAO, @valor, CONVERT(VARCHAR(20), @ordem), (SELECT DS_CUSTO FROM TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM WHERE CD_CUSTO_ITEM = @custo) " +
                     "FROM TBL_ORDEM_PRODUCAO O INNER JOIN TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO C ON C.CD_TABELA_CONTABIL = O.CD_TABELA_CONTABIL " +
                     "WHERE O.CD_ENTRADA = @ordem AND C.CD_HISTORICO_PADRAO = @historico",
                P("empresa", _codigoEmpresa), P("filial", _codigoFilial), P("ordem", codigoOrdem), P("valor", valorCusto),
                P("custo", codigoCustoAgregado), P("historico", codigoHistoricoPadrao));
        }

        private class ItemProduzido
        {
            public int Item { get; set; }
            public decimal Quantidade { get; set; }
        }
    }

    /// <summary>A material the production order produces and how much of it.</summary>
    public class MaterialProduzidoOrdemProducao
    {
        public int CodigoMaterial { get; set; }
        public string DescricaoMaterial { get; set; }
        public decimal QuantidadeProduzida { get; set; }
    }

    /// <summary>The stock check of a production order's consumption.</summary>
    public class DadosEstoqueOrdemProducao
    {
        public bool EstoquePermitido { get; set; }
        public decimal EstoqueAtualMaterial { get; set; }
        public decimal EstoqueOrdemProducaoPendente { get; set; }
    }
}
