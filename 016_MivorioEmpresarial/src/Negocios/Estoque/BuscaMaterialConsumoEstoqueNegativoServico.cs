using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;
using Mivorio.Empresarial.Entities.Materiais;

namespace Mivorio.Empresarial.Negocios.Estoque
{
    /// <summary>The production order's consumption item (TBL_ORDEM_PRODUCAO_CONSUMO) whose material and warehouse have no stock left for it.</summary>
    public class BuscaMaterialConsumoEstoqueNegativoServico
    {
        private readonly IRepositorioBase _repositorio;

        public BuscaMaterialConsumoEstoqueNegativoServico(IRepositorioBase repositorio)
        {
            _repositorio = repositorio;
        }

        /// <summary>The first consumption item whose pointed quantity passes the material's stock in its warehouse (TBL_MATERIAIS_ALMOXARIFADOS.NR_ESTOQUE); null when none.</summary>
        public MaterialConsumo Buscar(int codigoOrdemProducao)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<MaterialConsumo>(
                    "SELECT TOP 1 C.* FROM TBL_ORDEM_PRODUCAO_CONSUMO C WHERE C.CD_ENTRADA = @ordem AND C.NR_QUANTIDADE_APONTADA > " +
                    "ISNULL((SELECT SUM(A.NR_ESTOQUE) FROM TBL_MATERIAIS_ALMOXARIFADOS A WHERE A.CD_MATERIAL = C.CD_MATERIAL AND A.CD_ALMOXARIFADO = C.CD_ALMOXARIFADO), 0) ORDER BY C.CD_ITEM",
                    new DataParameter("ordem", codigoOrdemProducao)).FirstOrDefault();
        }
    }
}
