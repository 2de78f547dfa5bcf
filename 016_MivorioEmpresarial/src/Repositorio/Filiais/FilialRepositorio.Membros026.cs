using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;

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

        /// <summary>The invoice series (TBL_EMPRESAS_FILIAIS_SERIE_NOTAS, CD_SERIE as the branch's default series holds it), or null.</summary>
        public SerieNota ObterSerieNota(int codigoSerie)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<SerieNota>().FirstOrDefault(s => s.Codigo == codigoSerie);
        }
    }
}
