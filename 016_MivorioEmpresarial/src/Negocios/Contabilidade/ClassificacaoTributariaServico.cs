using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Contabilidade;

namespace Mivorio.Empresarial.Negocios.Contabilidade
{
    /// <summary>
    /// The IBS/CBS classification the screens write on a document item: the one of the item's
    /// operation nature (TBL_CME.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS), and the nature of a product or
    /// service sold to a customer from a branch, as 026's ObterCodigoNatureza picks it.
    /// </summary>
    public class ClassificacaoTributariaServico
    {
        private readonly BancoContextoBase _contexto;

        public ClassificacaoTributariaServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The classification of the operation nature, or null when it has none (or no nature is given).</summary>
        public ClassificacaoTributaria ObterClassificacaoTributaria(int? codigoCme)
        {
            if (!codigoCme.HasValue)
                return null;

            var cme = codigoCme.Value;
            var classificacao = _contexto.GetTable<Cme>().Where(c => c.Codigo == cme).Select(c => c.CodigoClassificacaoTributariaIbsCbs).FirstOrDefault();
            if (!classificacao.HasValue)
                return null;

            return _contexto.GetTable<ClassificacaoTributaria>().FirstOrDefault(c => c.Codigo == classificacao.Value);
        }

        /// <summary>
        /// The operation nature of the material for the branch (TBL_MATERIAIS_CME_EMPRESA): the one
        /// within the state (CD_CME_DUF) when the customer's city is in the state of the branch's own
        /// entity, else the one for other states (CD_CME_FUF). Null when the material has none for the branch.
        /// </summary>
        public int? BuscarNaturezaServico(int codigoCliente, int codigoFilial, int codigoMaterial)
        {
            const string EstadoDaEntidade = "SELECT C.CD_ESTADO FROM TBL_ENTIDADES E INNER JOIN TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE WHERE E.CD_ENTIDADE = @entidade";

            var estadoCliente = _contexto.Query<int?>(EstadoDaEntidade, new DataParameter("entidade", codigoCliente)).FirstOrDefault();
            var filial = _contexto.Query<EntidadeFilial>("SELECT CD_EMPRESA AS Empresa, CD_ENTIDADE AS Entidade FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = @filial",
                new DataParameter("filial", codigoFilial)).FirstOrDefault();
            var estadoFilial = filial == null ? null : _contexto.Query<int?>(EstadoDaEntidade, new DataParameter("entidade", filial.Entidade)).FirstOrDefault();

            var coluna = estadoCliente == estadoFilial ? "CD_CME_DUF" : "CD_CME_FUF";
            return _contexto.Query<int?>($"SELECT {coluna} FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial AND CD_MATERIAL = @material",
                new DataParameter("empresa", filial?.Empresa ?? 0), new DataParameter("filial", codigoFilial), new DataParameter("material", codigoMaterial)).FirstOrDefault();
        }

        private class EntidadeFilial
        {
            public int Empresa { get; set; }
            public int Entidade { get; set; }
        }
    }
}
