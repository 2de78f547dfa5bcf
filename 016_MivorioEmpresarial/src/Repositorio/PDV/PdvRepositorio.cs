using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Pdv;
using Mivorio.Empresarial.DBO;

namespace Mivorio.Empresarial.Repositorio.PDV
{
    /// <summary>
    /// The branch's active fiscal printers of kind ECF-IF (TBL_PDV_IMPRESSORAS), whose presence puts the sales
    /// screens under the PAF-ECF rules.
    /// </summary>
    public class PdvRepositorio
    {
        private const string CondicaoEcf = "X_ATIVO = @sim AND DS_TIPO_ECF = @tipo";

        public PdvRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>How many active ECF-IF printers the branch has.</summary>
        public int BuscarQuantidadeImpressoras(int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>($"SELECT COUNT(*) FROM TBL_PDV_IMPRESSORAS WHERE {CondicaoEcf} AND CD_FILIAL = @filial",
                    new DataParameter("sim", true), new DataParameter("tipo", "ECF-IF"), new DataParameter("filial", codigoFilial)).First();
        }

        /// <summary>The company branch's first active ECF-IF printer, or null.</summary>
        public ImpressoraFiscalPdv ObterImpressora(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Consultar<ImpressoraFiscalPdv>(
                    RepositorioBase.GerarSelect<ImpressoraFiscalPdv>($"{CondicaoEcf} AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial") + " ORDER BY CD_IMPRESSORA",
                    new DataParameter("sim", true), new DataParameter("tipo", "ECF-IF"), new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }
}
