using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Repositorio.Cadastros
{
    /// <summary>The letterhead the reports print for the company's branch.</summary>
    public partial class EntidadeRepositorio
    {
        /// <summary>
        /// The branch's registration (its entity in TBL_ENTIDADES, with its city) as the reports' letterhead, the branch's
        /// licence for the firearm maps (TBL_EMPRESAS_FILIAIS.NR_LICENCA_MAPAS_PF) as its registration certificate (CR);
        /// null when the branch has none.
        /// </summary>
        public DadosCabecalhoRelatorio ObterDadosCabecalhoRelatorio(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<DadosCabecalhoRelatorio>(
                    "SELECT E.DS_NOME AS RazaoSocial, E.DS_FANTASIA AS Fantasia, CAST(F.NR_LICENCA_MAPAS_PF AS VARCHAR(60)) AS Cr, E.NR_CPFCNPJ AS Cnpj, " +
                    "E.DS_ENDERECO AS Endereco, E.DS_EMAIL AS Email, LTRIM(ISNULL('(' + CAST(E.NR_DDD AS VARCHAR(5)) + ') ', '') + ISNULL(E.DS_TELEFONE, '')) AS Fone, " +
                    "E.DS_CEP AS Cep, C.DS_CIDADE AS Cidade, C.DS_UF AS Uf, CAST(E.NR_ENDERECO AS VARCHAR(20)) AS Numero, E.DS_LETRA AS Letra, E.DS_BAIRRO AS Bairro " +
                    "FROM TBL_EMPRESAS_FILIAIS F INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ENTIDADE LEFT JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " +
                    "WHERE F.CD_EMPRESA = @empresa AND F.CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }
    }

    /// <summary>The letterhead of a report: the branch's name, registration certificate, tax number, address and contacts.</summary>
    public class DadosCabecalhoRelatorio
    {
        public string RazaoSocial { get; set; }
        public string Fantasia { get; set; }
        public string Cr { get; set; }
        public string Cnpj { get; set; }
        public string Endereco { get; set; }
        public string Email { get; set; }
        public string Fone { get; set; }
        public string Cep { get; set; }
        public string Cidade { get; set; }
        public string Uf { get; set; }
        public string Numero { get; set; }
        public string Letra { get; set; }
        public string Bairro { get; set; }
    }
}
