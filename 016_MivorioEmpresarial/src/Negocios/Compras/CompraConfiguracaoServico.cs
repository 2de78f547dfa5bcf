/*
 * Reads the purchase settings row for the company and branch the service was built with, and the
 * user groups allowed under a setting. The settings lookup filters by the stored company and
 * branch codes. The two group lookups share one private query, which left-joins the group names
 * and orders rows by group code; each caller supplies only the WHERE clause and its parameters.
 * Callers get the setting's code from BuscarConfiguracaoCompras first, then pass it to the group
 * queries.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Compras;

namespace Mivorio.Empresarial.Negocios.Compras
{
    /// <summary>
    /// The purchase settings of the company and branch (TBL_CONFIGURACOES_COMPRAS) and the user groups allowed
    /// to authorise purchases under them (TBL_CONFIGURACOES_COMPRAS_GRUPOS).
    /// </summary>
    public class CompraConfiguracaoServico
    {
        private readonly BancoContextoBase _contexto;
        private readonly int _codigoUsuario;
        private readonly int _codigoFilial;
        private readonly int _codigoEmpresa;

        public CompraConfiguracaoServico(BancoContextoBase contexto, int codigoUsuario, int codigoFilial, int codigoEmpresa)
        {
            _contexto = contexto;
            _codigoUsuario = codigoUsuario;
            _codigoFilial = codigoFilial;
            _codigoEmpresa = codigoEmpresa;
        }

        /// <summary>The settings of the company and branch; null when it has none.</summary>
        public ConfiguracoesCompras BuscarConfiguracaoCompras()
        {
            // Returns null when no row matches the pair; when several rows match, only the first
            // one returned is kept.
            return _contexto.Consultar<ConfiguracoesCompras>(
                "SELECT CD_CONFIGURACAO AS CodigoConfiguracao, CD_EMPRESA AS CodigoEmpresa, CD_FILIAL AS CodigoFilial, " +
                "X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO AS DescontarRetidoConformeConfiguracaoFormaPagamento, " +
                "X_GERAR_OBSERVACOES_AUTOMATICAS_SOLICITACAO_COMPRA AS GerarObsercacoesAutomaticasSolicitacaCompra, DS_CHAVE_CLIENT_ID AS DescricaoChaveClientId, " +
                "DS_SENHA_CLIENT_SECRET AS DescricaoSenhaClientSecret, X_VALOR_UNITARIO_ZERADO AS ValorUnitarioZerado, " +
                "X_IMPORTAR_ITENS_ARQUIVO_CSV AS ImportarItensArquivoCsv, X_PERMITE_IMPORTAR_XML_DIFERENTE_FILIAL AS BoolPermiteImportarXmlDiferenteFilial " +
                "FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                new DataParameter("empresa", _codigoEmpresa), new DataParameter("filial", _codigoFilial)).FirstOrDefault();
        }

        /// <summary>The groups allowed under the setting, with their names.</summary>
        public List<CompraGrupoXConfiguracao> BuscarListaPermissaoGrupo(int codigoConfiguracao)
        {
            return Grupos("WHERE P.CD_CONFIGURACAO = @configuracao", new DataParameter("configuracao", codigoConfiguracao));
        }

        /// <summary>The group's permission under the setting; null when the group has none.</summary>
        public CompraGrupoXConfiguracao BuscarPermissaoGrupo(int codigoConfiguracao, int codigoGrupo)
        {
            // Takes the first row of the list, which is ordered by group, or null when the group
            // has no row under the setting.
            return Grupos("WHERE P.CD_CONFIGURACAO = @configuracao AND P.CD_GRUPO = @grupo",
                new DataParameter("configuracao", codigoConfiguracao), new DataParameter("grupo", codigoGrupo)).FirstOrDefault();
        }

        /// <summary>
        /// The filter text is spliced into the SQL between the join and ORDER BY. It must therefore
        /// start with WHERE and refer to the permission table by alias P, and its values must
        /// arrive as parameters rather than inside the text.
        /// </summary>
        private List<CompraGrupoXConfiguracao> Grupos(string filtro, params DataParameter[] parametros)
        {
            // The LEFT JOIN keeps a permission whose group is absent from TBL_USUARIOS_GRUPO, and
            // DescricaoGrupo is then null.
            return _contexto.Consultar<CompraGrupoXConfiguracao>(
                "SELECT P.CD_CONFIGURACAO AS CodigoConfiguracao, P.CD_GRUPO AS CodigoGrupo, G.DS_GRUPO AS DescricaoGrupo " +
                $"FROM TBL_CONFIGURACOES_COMPRAS_GRUPOS P LEFT JOIN TBL_USUARIOS_GRUPO G ON G.CD_GRUPO = P.CD_GRUPO {filtro} ORDER BY P.CD_GRUPO", parametros);
        }
    }

    /// <summary>A user group allowed to authorise purchases under a purchase setting.</summary>
    public class CompraGrupoXConfiguracao
    {
        public int CodigoConfiguracao { get; set; }
        public int CodigoGrupo { get; set; }
        public string DescricaoGrupo { get; set; }
    }
}
