using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.FilialRepositorio
{
    /// <summary>The branch settings the invoicing screens read.</summary>
    public partial class FilialRepositorio
    {
        /// <summary>The branch's web-service address (DS_URL_WEBSERVICE, as the branch screen saves it), or null when it has none.</summary>
        public string ObterUrlWebServiceFilial(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>("SELECT DS_URL_WEBSERVICE FROM TBL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }
}
