using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque;

namespace Mivorio.Empresarial.Repositorio.Estoque
{
    /// <summary>Stock of the products sent to the sales-force service.</summary>
    public partial class BuscaEstoqueServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscaEstoqueServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// The stock of each active product linked to the branch, under the product's id in the service
        /// (CodigoMaterial): its stock in TBL_MATERIAIS_ESTOQUE of the company and branch and the quantity
        /// in its pending orders (items of orders of the branch whose status is neither finished nor lost).
        /// </summary>
        public List<DadosConsultaEstoqueKardex> BuscaTodosDadosConsultaEstoqueKardexIntegracaoMaterialMercos(int codigoEmpresa, int codigoFilial)
        {
            var sql = "SELECT CAST(I.CD_MATERIAL_API AS INTEGER) AS CodigoMaterial, COALESCE(E.NR_ESTOQUE, 0) AS NumeroEstoque, " +
                      "COALESCE((SELECT SUM(PI.NR_QUANTIDADE) FROM TBL_PEDIDOS_ITENS PI INNER JOIN TBL_PEDIDOS P ON P.CD_PEDIDO = PI.CD_PEDIDO " +
                      "INNER JOIN TBL_STATUS_GLOBAL S ON S.CD_STATUS = P.CD_STATUS " +
                      "WHERE PI.CD_MATERIAL = I.CD_MATERIAL AND P.CD_EMPRESA = @empresa AND P.CD_FILIAL = @filial AND S.X_FINALIZACAO = @nao AND S.X_PERDIDO = @nao), 0) AS NumeroQuantidadePedidos " +
                      "FROM TBL_MATERIAIS_INTEGRACOES_API I " +
                      "LEFT JOIN TBL_MATERIAIS_ESTOQUE E ON E.CD_MATERIAL = I.CD_MATERIAL AND E.CD_EMPRESA = @empresa AND E.CD_FILIAL = @filial " +
                      "WHERE I.CD_EMPRESA = @empresa AND I.CD_FILIAL = @filial AND I.X_ATIVO = @sim AND I.CD_MATERIAL_API IS NOT NULL " +
                      "ORDER BY I.CD_MATERIAL";
            return _contexto.Consultar<DadosConsultaEstoqueKardex>(sql, new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial),
                new DataParameter("sim", true), new DataParameter("nao", false)).ToList();
        }

        /// <summary>
        /// The stock of the given products (ids in the service) in the branch's warehouses marked for the
        /// sales-force service (TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO), for branches that sell from a warehouse
        /// instead of the total; products without such warehouses are not returned.
        /// </summary>
        public List<DadosConsultaEstoqueKardex> BuscaTodosDadosAlmoxarifadoIntegracaoMaterialMercos(List<int?> codigosMateriais, int codigoEmpresa, int codigoFilial)
        {
            var codigos = codigosMateriais.Where(x => x.HasValue).Select(x => x.Value).Distinct().ToList();
            if (codigos.Count == 0)
                return new List<DadosConsultaEstoqueKardex>();

            var sql = "SELECT CAST(I.CD_MATERIAL_API AS INTEGER) AS CodigoMaterial, SUM(A.NR_ESTOQUE) AS NumeroEstoque " +
                      "FROM TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO A " +
                      "INNER JOIN TBL_MATERIAIS_INTEGRACOES_API I ON I.CD_MATERIAL = A.CD_MATERIAL AND I.CD_EMPRESA = A.CD_EMPRESA AND I.CD_FILIAL = A.CD_FILIAL AND I.X_ATIVO = @sim " +
                      "WHERE A.CD_EMPRESA = @empresa AND A.CD_FILIAL = @filial AND A.X_INTEGRACAO_PEDIDO_WEB = @sim " +
                      "GROUP BY I.CD_MATERIAL_API";
            return _contexto.Consultar<DadosConsultaEstoqueKardex>(sql, new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("sim", true))
                            .Where(x => codigos.Contains(x.CodigoMaterial)).ToList();
        }
    }
}
