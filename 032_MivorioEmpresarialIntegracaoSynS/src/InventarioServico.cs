/*
 * Builds the inventory payload for the integration. BuscarDados gets the filial's inventory
 * records from BuscarInventarioServico and returns null when there are none. Otherwise it packs
 * the records, their count and the product data of the materials they reference into a Lancamento.
 */
using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas;
using Mivorio.Empresarial.IntegracaoSyn.Servicos.Buscas.InventarioMaterial;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Integracoes;
using Mivorio.IntegracaoSyn.Entidades.Lancamentos.Inventario;

namespace Mivorio.Empresarial.IntegracaoSyn.Servicos
{
    public class InventarioServico : ServicoBase<InventarioIntegracao, Lancamento>
    {
        public InventarioServico(BancoContextoBase contexto, DadosErp dadosErp, int codigoFilial) :
            base(contexto, TipoServico.Inventario, dadosErp, codigoFilial)
        { }

        /// <summary>
        /// Keeps only the codes that match a Material row, so codes without a material never reach
        /// BuscaProdutosServico in BuscarDados.
        /// </summary>
        private List<Material> BuscarProdutos(List<int> codigos) =>
                     _contexto.Materiais.Where(materiais => codigos.Contains(materiais.Codigo)).ToList();

        protected override Lancamento BuscarDados(FiltrosIntegracao filtros)
        {
            var inventarios = new BuscarInventarioServico(_contexto).Buscar(filtros, _entidadeFilial);

            if (!inventarios.Any()) return null;

            return new Lancamento
            {
                NumeroLancamentosIntegrados = inventarios.Count,
                Produtos = new BuscaProdutosServico(_contexto).Buscar(BuscarProdutos(inventarios.Select(x => x.CodigoMaterial).ToList()).Select(x => x.Codigo).ToList(), _entidadeFilial),
                Inventario = inventarios
            };
        }
    }
}
