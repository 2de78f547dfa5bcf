/*
 * Lists a branch's stock for an inventory export. It first loads every material in the filters'
 * branch with a nonzero available stock. Then, item by item, it looks up the material's last cost
 * record before the period end. From stock, material, cost and the branch entity it builds one
 * Inventario. The company's export settings are read once up front and supply the inventory reason
 * code for every row. All reads go through the database context given to the constructor.
 */
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using System.Collections.Generic;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario;
using System;
using System.Linq;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.InventarioMaterial
{
    public class BuscarInventarioServico
    {
        private readonly BancoContextoBase _contexto;

        public BuscarInventarioServico(BancoContextoBase contexto)
        {
            _contexto = contexto;
        }

        /// <summary>
        /// Builds one row. The reason code is the configured one plus one, so a missing setting
        /// (passed as 0) yields 1. The total is stock times average cost converted to double: stock
        /// 4 and cost 2.50 give 10.0.
        /// </summary>
        private Inventario PopularInventario(DadosMaterialEstoque estoque, MaterialKardexCusto kardex,
            Material material, Entidade entidade, DateTime dataInicial, int codigoMotivoInventario)
        {
            return new Inventario
            {
                CpfCnpjEstabelecimento = entidade.NumeroCPFCNPJ,
                ReferenciaProduto = material.CodigoRefencia,
                CodigoMotivoInventario = codigoMotivoInventario + 1,
                DescricaoProduto = material.Descricao,
                NumeroNCM = material.CodigoNcm,
                DataInventario = dataInicial,
                QuantidadeEstoque = estoque.NumeroEstoqueDisponivel,
                ValorUnitario = kardex.ValorCustoMedio,
                ValorTotal = Convert.ToDouble(estoque.NumeroEstoqueDisponivel * kardex.ValorCustoMedio),
                CodigoMaterial = estoque.CodigoMaterial
            };
        }

        /// <summary>
        /// Returns null when no export settings row has this company code.
        /// </summary>
        private ConfiguracaoExportacaoContabil BuscarConfiguracoesExportacao(int codigoEmpresa)
        {
            return _contexto.ConfiguracoesExportacaoContabil.Where(configuracao => configuracao.Codigo == codigoEmpresa)
                .FirstOrDefault();
        }

        /// <summary>
        /// The stock of the filters' branch, item by item, valued at the item's last average cost up
        /// to the end of the period, dated at the start of the period. Items with no stock or no cost
        /// are left out. The reason of the inventory comes from the company's export settings.
        /// </summary>
        public List<Inventario> Buscar(FiltrosIntegracao filtros, Entidade entidadeFilial)
        {
            var configuracao = BuscarConfiguracoesExportacao(filtros.CodigoEmpresa);

            // The != 0 test keeps negative stock as well. The list is materialized, ordered by
            // material code, before the cost lookups start.
            var estoques = (from estoque in _contexto.ObterTabela<DadosMaterialEstoque>()
                            join material in _contexto.Materiais on estoque.CodigoMaterial equals material.Codigo
                            where estoque.CodigoFilial == filtros.CodigoFilial && estoque.NumeroEstoqueDisponivel != 0
                            orderby material.Codigo
                            select new { estoque, material }).ToList();

            var inventarios = new List<Inventario>();
            foreach (var item in estoques)
            {
                // One query per item: the newest cost record of this material and branch dated
                // strictly before DataEmissaoFinal.
                var kardex = _contexto.ObterTabela<MaterialKardexCusto>()
                    .Where(x => x.CodigoMaterial == item.material.Codigo && x.CodigoFilial == filtros.CodigoFilial && x.DataMovimento < filtros.DataEmissaoFinal)
                    .OrderByDescending(x => x.DataMovimento)
                    .FirstOrDefault();

                if (kardex != null)
                    inventarios.Add(PopularInventario(item.estoque, kardex, item.material, entidadeFilial, filtros.DataEmissaoInicial, configuracao?.CodigoMotivoInventario ?? 0));
            }

            return inventarios;
        }
}
}
