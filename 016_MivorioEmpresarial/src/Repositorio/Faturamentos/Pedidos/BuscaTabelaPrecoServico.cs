/*
 * Reads and writes price lists, their items and the link rows (TabelaPrecoApi for lists,
 * TabelaPrecoItemApi for items) that tie them to their codes in the sales-force service. Every
 * method works on the one BancoContextoBase handed to the constructor. Links are kept per company
 * and branch, and a list link's own id (TabelaPrecoApi.Codigo) is what
 * TabelaPrecoItemApi.CodigoIdTabelaPrecoApi points at, which the excluded/reactivated query joins
 * on. Each query is run before the method returns (ToList, FirstOrDefault, Delete), so no deferred
 * query outlives the call.
 */
using System.Collections.Generic;
using System.Linq;
using LinqToDB;
using LinqToDB.Data;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros;
using Mivorio.Empresarial.BD.Tabelas.Estoque.TabelaPreco;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;

namespace Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos
{
    /// <summary>Price lists (TBL_TABELA_PRECOS), their items and their links to the sales-force service.</summary>
    public class BuscaTabelaPrecoServico
    {
        /// <summary>
        /// Shared by every method; no method here disposes it, so its lifetime belongs to whoever
        /// passed it in.
        /// </summary>
        private readonly BancoContextoBase _contexto;

        public BuscaTabelaPrecoServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>The price lists of the company for the branch (or for all branches), integrated or already sent.</summary>
        public List<TabelaPreco> BuscarTabelasPreco(int codigoEmpresa, int codigoFilial)
        {
            // A list whose CodigoFilial is null counts for every branch. Besides lists flagged
            // IntegracaoPedidoWeb, a list also appears when any link row exists for it on this
            // branch, including a link marked Excluido. Example: list 5 with CodigoFilial null,
            // the flag off and a link for branch 2 is returned for branch 2 but not for branch 3.
            return _contexto.GetTable<TabelaPreco>()
                            .Where(x => x.CodigoEmpresa == codigoEmpresa && (x.CodigoFilial == null || x.CodigoFilial == codigoFilial)
                                        && (x.IntegracaoPedidoWeb || _contexto.GetTable<TabelaPrecoApi>().Any(a => a.CodigoTabelaPreco == x.Codigo && a.CodigoFilial == codigoFilial)))
                            .OrderBy(x => x.Codigo).ToList();
        }

        public List<TabelaPrecoItem> BuscarTabelasPrecoItens(int codigoTabelaPreco)
        {
            // Items come back in no set order, since the query has no OrderBy.
            return _contexto.GetTable<TabelaPrecoItem>().Where(x => x.CodigoTabelaPreco == codigoTabelaPreco).ToList();
        }

        /// <summary>Deletes all the price list's items (before a file is imported into it); returns how many.</summary>
        public int ExcluirItensTabelaPreco(int codigoTabelaPreco)
        {
            // Runs as one DELETE on the server and returns the affected row count, 0 when the list
            // has no items.
            return _contexto.GetTable<TabelaPrecoItem>().Where(x => x.CodigoTabelaPreco == codigoTabelaPreco).Delete();
        }

        public TabelaPrecoApi BuscarTabelaPrecoIntegracaoApi(int codigoEmpresa, int codigoFilial, int codigoTabelaPreco)
        {
            // Matches on the program's list code (CodigoTabelaPreco); null when the list has no
            // link for that company and branch.
            return _contexto.GetTable<TabelaPrecoApi>().FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.CodigoTabelaPreco == codigoTabelaPreco);
        }

        /// <summary>The price-list link by its own id.</summary>
        public TabelaPrecoApi BuscarTabelaPrecoIntegracaoApiId(int codigoEmpresa, int codigoFilial, int codigo)
        {
            // Matches on the link row's own id instead of the list code, the id that item links
            // store in CodigoIdTabelaPrecoApi.
            return _contexto.GetTable<TabelaPrecoApi>().FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.Codigo == codigo);
        }

        public int InserirTabelaPrecoIntegracaoApi(TabelaPrecoApi tabela)
        {
            // Passes on whatever int InserirOuAtualizarObjeto returns for the link.
            return _contexto.InserirOuAtualizarObjeto(tabela);
        }

        public int AtualizarTabelaPrecoIntegracaoApi(TabelaPrecoApi tabela)
        {
            // Passes on the int Atualizar returns for the link.
            return _contexto.Atualizar(tabela);
        }

        /// <summary>The items of the price lists sent from the branch (the list's link id in Codigo).</summary>
        public List<DadosTabelaPrecoItem> BuscarItensTabelasPrecoIntegracaoApi(int codigoEmpresa, int codigoFilial)
        {
            // The inner join drops links whose list has no items and items of lists without a link
            // on this branch, and links marked Excluido are left out. Example: a linked list with
            // three items yields three rows, each with the same link Codigo and service code,
            // ordered by list and then material.
            return (from a in _contexto.GetTable<TabelaPrecoApi>()
                    join i in _contexto.GetTable<TabelaPrecoItem>() on a.CodigoTabelaPreco equals i.CodigoTabelaPreco
                    where a.CodigoEmpresa == codigoEmpresa && a.CodigoFilial == codigoFilial && !a.Excluido
                    orderby a.CodigoTabelaPreco, i.CodigoMaterial
                    select new DadosTabelaPrecoItem
                    {
                        // Codigo carries the link's id, not the item's, so the caller can match
                        // rows to TabelaPrecoItemApi.CodigoIdTabelaPrecoApi.
                        Codigo = a.Codigo,
                        CodigoTabelaPreco = a.CodigoTabelaPreco,
                        CodigoTabelaPrecoApi = a.CodigoTabelaPrecoApi,
                        CodigoMaterial = i.CodigoMaterial,
                        ValorUnitario = i.ValorUnitario,
                        DataAtualizacao = i.DataAtualizacao
                    }).ToList();
        }

        public TabelaPrecoItemApi BuscarTabelaPrecoItemIntegracaoApi(int codigoEmpresa, int codigoFilial, long codigoIdMaterialApi, long codigoIdTabelaPrecoApi)
        {
            // The ids are the service-side long codes, not the program's material and list codes;
            // null when no item link matches all four keys.
            return _contexto.GetTable<TabelaPrecoItemApi>()
                            .FirstOrDefault(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial && x.CodigoIdMaterialApi == codigoIdMaterialApi && x.CodigoIdTabelaPrecoApi == codigoIdTabelaPrecoApi);
        }

        public List<TabelaPrecoItemApi> BuscarTabelaPrecoItensIntegracaoApi(int codigoEmpresa, int codigoFilial)
        {
            // Includes item links marked Excluido, so callers see both active and excluded ones.
            return _contexto.GetTable<TabelaPrecoItemApi>().Where(x => x.CodigoEmpresa == codigoEmpresa && x.CodigoFilial == codigoFilial).ToList();
        }

        public int InserirTabelaPrecoItemIntegracaoApi(TabelaPrecoItemApi item)
        {
            // Passes on whatever int InserirOuAtualizarObjeto returns for the item link.
            return _contexto.InserirOuAtualizarObjeto(item);
        }

        public int AtualizarTabelaPrecoItemIntegracaoApi(TabelaPrecoItemApi item)
        {
            // Passes on the int Atualizar returns for the item link.
            return _contexto.Atualizar(item);
        }

        /// <summary>
        /// Items sent whose list was since excluded (excluida false: items still active of lists now
        /// excluded) or reactivated (excluida true: items marked excluded of lists active again).
        /// </summary>
        public List<TabelaPrecoItemApi> BuscarItensTabelasPrecoExcluidasReativadasApi(int codigoEmpresa, int codigoFilial, bool reativadas)
        {
            // With reativadas true it picks item links flagged excluded whose list link is active
            // again; with false, active item links whose list link is now excluded. The join is on
            // the list link's id, so an item link whose list link row no longer exists appears in
            // neither set.
            return (from i in _contexto.GetTable<TabelaPrecoItemApi>()
                    join a in _contexto.GetTable<TabelaPrecoApi>() on i.CodigoIdTabelaPrecoApi equals a.Codigo
                    where i.CodigoEmpresa == codigoEmpresa && i.CodigoFilial == codigoFilial
                          && (reativadas ? (!a.Excluido && i.Excluido) : (a.Excluido && !i.Excluido))
                    select i).ToList();
        }

        /// <summary>The service's codes of the price lists the customer may use (TBL_ENTIDADES_TABELA_PRECOS).</summary>
        public List<long> BuscarTabelasPrecosMercosVinculadasEntidade(int codigoEmpresa, int codigoFilial, int codigoEntidade)
        {
            // The inner join keeps only lists that have a link on this company and branch; a list
            // tied to the customer but never sent from here is left out.
            var sql = "SELECT A.CD_TABELA_PRECO_API FROM TBL_ENTIDADES_TABELA_PRECOS ET INNER JOIN TBL_TABELA_PRECOS_INTEGRACOES_API A ON A.CD_TABELA_PRECO = ET.CD_TABELA_PRECO " +
                      "WHERE ET.CD_ENTIDADE = @entidade AND A.CD_EMPRESA = @empresa AND A.CD_FILIAL = @filial AND A.X_EXCLUIDO = @nao";
            // The false value for @nao keeps links not marked excluded, so a list the customer may
            // use but whose link is excluded is not returned.
            return _contexto.Consultar<long>(sql, new DataParameter("entidade", codigoEntidade),
                new DataParameter("empresa", codigoEmpresa), new DataParameter("filial", codigoFilial), new DataParameter("nao", false)).ToList();
        }
    }
}
