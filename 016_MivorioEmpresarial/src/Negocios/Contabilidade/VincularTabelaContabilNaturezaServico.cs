/*
 * Lists stock natures with the accounting table linked to them in one branch, and lists accounting
 * tables, both filtered by a LIKE pattern over the code or the description. It then saves only the
 * rows the screen flagged as changed. Both listing methods build the pattern with Padrao and pick
 * the searched column from a fixed pair, so only the filter text reaches SQL, as a parameter.
 * GravarVinculos clears IsAlterado on each row it writes, so passing the same list again writes
 * nothing.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Negocios.Contabilidade.Dtos;
using Mivorio.Empresarial.Negocios.Contabilidade.Interfaces;
using static Mivorio.Empresarial.Negocios.SqlNegocios;

namespace Mivorio.Empresarial.Negocios.Contabilidade
{
    /// <summary>
    /// The accounting table of each stock nature in a branch (TBL_CME_CONTABILIZACAO): the screen filters the
    /// natures and tables by description or code ("INICIANDO EM" or "CONTENDO") and saves the changed links.
    /// </summary>
    public class VincularTabelaContabilNaturezaServico : IVincularTabelaContabilNaturezaServico
    {
        private readonly BancoContexto _contexto;

        public VincularTabelaContabilNaturezaServico(BancoContexto contexto)
        {
            _contexto = contexto;
        }

        public ServicoResposta<List<NaturezaVinculoDto>> ObterRegistrosNaturezas(string campo, string metodo, string filtro, int codigoFilial)
        {
            // A campo starting with "CODIGO" searches the code converted to text, so filter "12"
            // with "INICIANDO EM" matches 12, 120 and 1205. Any other campo, null included,
            // searches the description.
            var coluna = (campo ?? "").StartsWith("CODIGO") ? "CONVERT(VARCHAR(20), C.CD_CME)" : "C.DS_CME";
            // The LEFT JOIN keeps natures the branch has not linked yet; for those,
            // CodigoTabelaVinculada comes back null, and the screen can set it.
            return new ServicoResposta<List<NaturezaVinculoDto>>
            {
                Dados = _contexto.Consultar<NaturezaVinculoDto>(
                    "SELECT C.CD_CME AS CodigoNatureza, C.DS_CME AS DescricaoNatureza, C.DS_ST AS St, C.DS_OPERACAO AS Operacao, " +
                    "C.DS_CFOP_DENTRO_CONTRIBUINTE AS CfopDufContrib, C.DS_CFOP_FORA_CONTRIBUINTE AS CfopFufContrib, ISNULL(C.X_ICMS_CONTRIBUINTE, 0) AS IcmsContribuinte, " +
                    "C.DS_CFOP_DENTRO_NAO_CONTRIBUINTE AS CfopDufNaoContrib, C.DS_CFOP_FORA_NAO_CONTRIBUINTE AS CfopFufNaoContrib, V.CD_TABELA_CONTABIL AS CodigoTabelaVinculada " +
                    "FROM SEL_CME C LEFT JOIN TBL_CME_CONTABILIZACAO V ON V.CD_CME = C.CD_CME AND V.CD_FILIAL = @filial " +
                    $"WHERE {coluna} LIKE @filtro ORDER BY C.CD_CME",
                    P("filial", codigoFilial), P("filtro", Padrao(metodo, filtro)))
            };
        }

        public ServicoResposta<List<TabelaContabilVinculoDto>> ObterRegistrosTabelasContabeis(string campo, string metodo, string filtro)
        {
            // The column is chosen the same way as for natures: code as text, or the description.
            var coluna = (campo ?? "").StartsWith("CODIGO") ? "CONVERT(VARCHAR(20), CD_TABELA_CONTABIL)" : "DS_TABELA_CONTABIL";
            return new ServicoResposta<List<TabelaContabilVinculoDto>>
            {
                Dados = _contexto.Consultar<TabelaContabilVinculoDto>(
                    "SELECT CD_TABELA_CONTABIL AS CodigoTabelaContabil, DS_TABELA_CONTABIL AS DescricaoTabelaContabil FROM TBL_CONTABIL_TABELA_CONTABIL " +
                    $"WHERE {coluna} LIKE @filtro ORDER BY CD_TABELA_CONTABIL", P("filtro", Padrao(metodo, filtro)))
            };
        }

        /// <summary>Writes each changed link of the branch: a table replaces the nature's link, none removes it.</summary>
        public ServicoResposta GravarVinculos(List<NaturezaVinculoDto> naturezas, int codigoFilial)
        {
            foreach (var natureza in naturezas.Where(n => n.IsAlterado))
            {
                // The same three parameters serve the DELETE, UPDATE and INSERT below; the DELETE
                // simply has no @tabela in its text.
                var parametros = new[] { P("cme", natureza.CodigoNatureza), P("filial", codigoFilial), P("tabela", natureza.CodigoTabelaVinculada) };
                // A null table removes the branch's link. Otherwise the UPDATE runs first, and the
                // INSERT runs only when it touched no row, so a nature that already has a row for
                // the branch is not inserted twice.
                if (natureza.CodigoTabelaVinculada == null)
                    _contexto.Executar("DELETE FROM TBL_CME_CONTABILIZACAO WHERE CD_CME = @cme AND CD_FILIAL = @filial", parametros);
                else if (_contexto.Executar("UPDATE TBL_CME_CONTABILIZACAO SET CD_TABELA_CONTABIL = @tabela WHERE CD_CME = @cme AND CD_FILIAL = @filial", parametros) == 0)
                    _contexto.Executar("INSERT INTO TBL_CME_CONTABILIZACAO (CD_CME, CD_FILIAL, CD_TABELA_CONTABIL) VALUES (@cme, @filial, @tabela)", parametros);
                // Clearing the flag after the write keeps a second save of the same list from
                // repeating these statements.
                natureza.IsAlterado = false;
            }
            return new ServicoResposta();
        }

        private static string Padrao(string metodo, string filtro)
        {
            // "CONTENDO" with "ab" gives "%ab%"; any other method, such as "INICIANDO EM", gives
            // "ab%". A null filter leaves only the wildcards, which match every value.
            return ((metodo ?? "") == "CONTENDO" ? "%" : "") + (filtro ?? "") + "%";
        }
    }
}
