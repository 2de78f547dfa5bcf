using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.DBO;

// The callers name the class Repositorio.FilialRepositorio.FilialRepositorio and import its namespace.
namespace Mivorio.Empresarial.Repositorio.FilialRepositorio
{
    /// <summary>The company's branches (TBL_EMPRESAS_FILIAIS) and their settings.</summary>
    public partial class FilialRepositorio
    {
        public FilialRepositorio(IRepositorioBase repositorio)
        {
        }

        /// <summary>The branch of the company, or null.</summary>
        public Filial ObterFilial(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.GetTable<Filial>().FirstOrDefault(f => f.CodigoEmpresa == codigoEmpresa && f.Codigo == codigoFilial);
        }

        /// <summary>Whether the branch sells the materials under their invoice name (X_NOME_VENDA_MATERIAIS).</summary>
        public bool BuscarValidacaoNomeVendaProdutoNfe(int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<bool?>("SELECT X_NOME_VENDA_MATERIAIS FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = @filial",
                    new DataParameter("filial", codigoFilial)).FirstOrDefault() ?? false;
        }

        /// <summary>The CNPJ of the branch (that of its entity), or null.</summary>
        public string RetornarCnpjFilial(int codigoEmpresa, int codigoFilial)
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<string>(
                    "SELECT E.NR_CPFCNPJ FROM TBL_EMPRESAS_FILIAIS F INNER JOIN TBL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ENTIDADE WHERE F.CD_EMPRESA = @empresa AND F.CD_FILIAL = @filial",
                    new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial)).FirstOrDefault();
        }

        /// <summary>How many commission targets the branches have (TBL_EMPRESAS_FILIAIS_METAS_COMISSAO); any means targets are used.</summary>
        public int BuscarQuantidadeMetasComissaoFiliais()
        {
            using (var contexto = new BancoContexto())
                return contexto.Query<int>("SELECT CAST(COUNT(*) AS INTEGER) FROM TBL_EMPRESAS_FILIAIS_METAS_COMISSAO").First();
        }
    }
}
