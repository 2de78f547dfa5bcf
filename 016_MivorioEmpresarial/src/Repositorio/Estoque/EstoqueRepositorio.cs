using System.Linq;
using System.Text;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Estoque
{
    /// <summary>The stock reads of the requisition, armament and serial-number screens.</summary>
    public partial class EstoqueRepositorio
    {
        public EstoqueRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>How many items of the requisition have nothing left to invoice (TBL_REQUISICAO_ITENS.NR_QUANTIDADE not above 0).</summary>
        public int BuscarRequisicaoItemSemSaldo(int codigoRequisicao)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>("SELECT COUNT(*) FROM TBL_REQUISICAO_ITENS WHERE CD_REQUISICAO = @requisicao AND NR_QUANTIDADE <= 0",
                    new DataParameter("requisicao", codigoRequisicao)).First();
        }

        /// <summary>Deletes the armament registration (TBL_ARMAMENTO).</summary>
        public void RemoverArmamento(int codigoArmamento)
        {
            using (var contexto = new BancoContexto())
                contexto.Execute("DELETE FROM TBL_ARMAMENTO WHERE CD_CODIGO = @codigo", new DataParameter("codigo", codigoArmamento));
        }

        /// <summary>
        /// The search SQL of the material's serial numbers still in stock in the company's branch (entries less exits of
        /// TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE above 0), one row per serial; the warehouse filter only for a code above 0,
        /// the serial filter only when one is given (its quotes doubled).
        /// </summary>
        public string ObterQueryEstoqueNumeroSerieArmamento(int codigoMaterial, int codigoAlmoxarifado, int codigoEmpresa, int codigoFilial, string numeroSerie = null)
        {
            var complementoSql = string.Empty;
            if (!string.IsNullOrEmpty(numeroSerie)) complementoSql += $" AND NR_SERIE = '{numeroSerie.Replace("'", "''")}'";
            if (codigoAlmoxarifado > 0) complementoSql += $" AND KARDEX.CD_ALMOXARIFADO = {codigoAlmoxarifado}";

            var sql = new StringBuilder();
            sql.AppendLine("SELECT KARDEX.NR_SERIE, KARDEX.CD_FILIAL, KARDEX.CD_MATERIAL, MATERIAL.DS_MATERIAL, UNIDADE.DS_UNIDADE");
            sql.AppendLine("FROM TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE AS KARDEX");
            sql.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAL ON KARDEX.CD_MATERIAL = MATERIAL.CD_MATERIAL");
            sql.AppendLine("INNER JOIN TBL_MATERIAIS_UNIDADE AS UNIDADE ON MATERIAL.CD_UNIDADE = UNIDADE.CD_UNIDADE");
            sql.AppendLine($"WHERE KARDEX.CD_FILIAL = {codigoFilial} AND KARDEX.CD_EMPRESA = {codigoEmpresa} AND KARDEX.CD_MATERIAL = {codigoMaterial} {complementoSql}");
            sql.AppendLine("GROUP BY KARDEX.NR_SERIE, KARDEX.CD_FILIAL, KARDEX.CD_MATERIAL, MATERIAL.DS_MATERIAL, UNIDADE.DS_UNIDADE");
            sql.AppendLine("HAVING SUM(NR_ENTRADA - NR_SAIDA) > 0");
            return sql.ToString();
        }
    }
}
