using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.Materiais
{
    /// <summary>The warehouses (TBL_MATERIAIS_ALMOXARIFADO) and the stock they hold (TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO).</summary>
    public class AlmoxarifadoRepositorio : IAlmoxarifadoRepositorio
    {
        public AlmoxarifadoRepositorio()
        {
        }

        public AlmoxarifadoRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>
        /// The material's warehouse in the company's branch: of the branch's warehouses, the one holding
        /// most of the material's stock; 0 when none holds it (the screens then take the branch's default
        /// warehouse). 026 keeps no default per material or seller anywhere, so the seller does not choose.
        /// </summary>
        public int OterAlmoxarifadoPadraoMaterial(int Codigo_Material, int Codigo_Vendedor, int Codigo_Empresa, int Codigo_Filial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>(
                    "SELECT A.CD_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO A " +
                    "INNER JOIN TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO E ON E.CD_ALMOXARIFADO = A.CD_ALMOXARIFADO " +
                    "WHERE E.CD_MATERIAL = @material AND A.CD_EMPRESA = @empresa AND A.CD_FILIAL = @filial AND E.NR_ESTOQUE > 0 " +
                    "ORDER BY E.NR_ESTOQUE DESC, A.CD_ALMOXARIFADO",
                    new DataParameter("material", Codigo_Material), new DataParameter("empresa", Codigo_Empresa), new DataParameter("filial", Codigo_Filial))
                    .FirstOrDefault();
        }
    }
}
