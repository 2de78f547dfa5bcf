using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;

namespace Mivorio.Empresarial.Negocios.Estoque.Cadastro
{
    /// <summary>
    /// The registrations a product read from the EAN catalogue is linked to: the one with the catalogue's name
    /// (compared without case and surrounding spaces), or a new one with that name and the next code (MAX + 1, as the
    /// registration screens number them, Busca_MaxItem); no name gives 0.
    /// </summary>
    internal static class VinculoCadastro
    {
        public static int Vincular(BancoContextoBase contexto, string tabela, string colunaCodigo, string colunaDescricao, string nome, int? codigoUsuario)
        {
            var descricao = (nome ?? "").Trim();
            if (descricao == "")
                return 0;
            var existente = contexto.Query<int?>($"SELECT {colunaCodigo} FROM DBO.{tabela} WHERE UPPER(LTRIM(RTRIM({colunaDescricao}))) = UPPER(@descricao) ORDER BY {colunaCodigo}",
                new DataParameter("descricao", descricao)).FirstOrDefault();
            if (existente != null)
                return existente.Value;
            var codigo = (contexto.Query<int?>($"SELECT MAX({colunaCodigo}) FROM DBO.{tabela}").FirstOrDefault() ?? 0) + 1;
            if (codigoUsuario == null)
                contexto.Execute($"INSERT INTO DBO.{tabela} ({colunaCodigo}, {colunaDescricao}, DT_CADASTRO, DT_ATUALIZACAO) VALUES (@codigo, @descricao, GETDATE(), GETDATE())",
                    new DataParameter("codigo", codigo), new DataParameter("descricao", descricao.ToUpperInvariant()));
            else
                contexto.Execute($"INSERT INTO DBO.{tabela} ({colunaCodigo}, {colunaDescricao}, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) VALUES (@codigo, @descricao, @usuario, @usuario, GETDATE(), GETDATE())",
                    new DataParameter("codigo", codigo), new DataParameter("descricao", descricao.ToUpperInvariant()), new DataParameter("usuario", codigoUsuario.Value));
            return codigo;
        }
    }

    /// <summary>The product brands (TBL_MATERIAIS_MARCA) the catalogue import links.</summary>
    public class MaterialServico
    {
        private readonly BancoContextoBase _contexto;

        public MaterialServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        public int VincularMarcaCatalogoProduto(string nomeMarca)
        {
            return VinculoCadastro.Vincular(_contexto, "TBL_MATERIAIS_MARCA", "CD_MARCA", "DS_MARCA", nomeMarca, null);
        }
    }

    /// <summary>The product classifications (TBL_MATERIAIS_CLASSIFICACAO) the catalogue import links.</summary>
    public class ClassificacaoServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;

        public ClassificacaoServico(BancoContextoBase contexto, int codigoUsuario)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
        }

        public int VincularClassificacaoCatalogoProduto(string nomeClassificacao)
        {
            return VinculoCadastro.Vincular(_contexto, "TBL_MATERIAIS_CLASSIFICACAO", "CD_CLASSIFICACAO", "DS_CLASSIFICACAO", nomeClassificacao, _codigoUsuario);
        }
    }

    /// <summary>The product types (TBL_MATERIAIS_TIPOS; the catalogue's sessions) and item types (TBL_MATERIAIS_TIPO_ITEM).</summary>
    public class TipoServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;

        public TipoServico(BancoContextoBase contexto, int codigoUsuario)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
        }

        public int VincularTipoCatalogoProduto(string nomeSessao)
        {
            return VinculoCadastro.Vincular(_contexto, "TBL_MATERIAIS_TIPOS", "CD_TIPO", "DS_TIPO", nomeSessao, _codigoUsuario);
        }

        /// <summary>The first item type registered (lowest CD_TIPOITEM), or null when there is none.</summary>
        public TipoItemCadastrado BuscarPrimeiroTipoItemCadastrado()
        {
            return _contexto.Query<TipoItemCadastrado>("SELECT CAST(CD_TIPOITEM AS VARCHAR(10)) AS CodigoTipoitem, DS_TIPOITEM AS DescricaoTipoitem FROM DBO.TBL_MATERIAIS_TIPO_ITEM ORDER BY CD_TIPOITEM").FirstOrDefault();
        }
    }

    /// <summary>An item type (TBL_MATERIAIS_TIPO_ITEM).</summary>
    public class TipoItemCadastrado
    {
        public string CodigoTipoitem { get; set; }
        public string DescricaoTipoitem { get; set; }
    }

    /// <summary>The units (TBL_MATERIAIS_UNIDADE) the catalogue's measurement units are linked to by their abbreviation.</summary>
    public class UnidadeServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;

        public UnidadeServico(BancoContextoBase contexto, int codigoUsuario)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
        }

        /// <summary>The unit with the abbreviation (DS_ABREVIATURA), or a new one (described and abbreviated by it); none given: the first unit registered.</summary>
        public int VincularUnidadeCatalogoProduto(string unidadeMedida)
        {
            var abreviatura = (unidadeMedida ?? "").Trim();
            if (abreviatura == "")
                return _contexto.Query<int?>("SELECT MIN(CD_UNIDADE) FROM DBO.TBL_MATERIAIS_UNIDADE").FirstOrDefault() ?? 0;
            var existente = _contexto.Query<int?>("SELECT CD_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE UPPER(LTRIM(RTRIM(DS_ABREVIATURA))) = UPPER(@abreviatura) ORDER BY CD_UNIDADE",
                new DataParameter("abreviatura", abreviatura)).FirstOrDefault();
            if (existente != null)
                return existente.Value;
            var codigo = (_contexto.Query<int?>("SELECT MAX(CD_UNIDADE) FROM DBO.TBL_MATERIAIS_UNIDADE").FirstOrDefault() ?? 0) + 1;
            _contexto.Execute("INSERT INTO DBO.TBL_MATERIAIS_UNIDADE (CD_UNIDADE, DS_UNIDADE, DS_ABREVIATURA, NR_FATOR_CONVERSAO, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO) " +
                              "VALUES (@codigo, @abreviatura, @abreviatura, 1, @usuario, @usuario, GETDATE(), GETDATE())",
                new DataParameter("codigo", codigo), new DataParameter("abreviatura", abreviatura.ToUpperInvariant()), new DataParameter("usuario", _codigoUsuario));
            return codigo;
        }
    }

    /// <summary>The product subgroups (TBL_MATERIAIS_SUBGRUPO).</summary>
    public class SubGrupoServico
    {
        private readonly BancoContextoBase _contexto;

        public SubGrupoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The first subgroup registered (lowest CD_SUBGRUPO), or null when there is none.</summary>
        public SubGrupoCadastrado BuscarPrimeiroSubGrupoCadastrado()
        {
            return _contexto.Query<SubGrupoCadastrado>("SELECT CD_SUBGRUPO AS Codigo, DS_SUBGRUPO AS Descricao FROM DBO.TBL_MATERIAIS_SUBGRUPO ORDER BY CD_SUBGRUPO").FirstOrDefault();
        }
    }

    /// <summary>A product subgroup (TBL_MATERIAIS_SUBGRUPO).</summary>
    public class SubGrupoCadastrado
    {
        public int Codigo { get; set; }
        public string Descricao { get; set; }
    }
}
