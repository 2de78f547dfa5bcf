/*
 * Reads every vendor (user) from the Mercos API in requests keyed by a change date. The results
 * are merged into one list, kept sorted by Id with no duplicate Ids.
 * BuscarTodosVendedoresComUsuarioSistema builds that list and, when a context is given, labels
 * each vendor with the local system users linked to its Id.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.Entities.Integracoes.Mercos;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Vendedor;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.MercosMobile.Servicos.Vededor
{
    public static class VendedorServicos
    {
        public static List<BuscaVendedor> BuscarTodosVendedores(Configuracao configuracao)
        {
            var listaVendedor = new List<BuscaVendedor>();
            DateTime dataUltimoRecebidoVendedor, dataAtualMenosDoisMinutos;
            // -1 forces the first request; 140 is the list size above which another request is
            // made.
            int qtdItemRecebidoApi = -1, qtdMaxItensPorRequisicao = 140;

            // The first request uses the system start date combined with the current clock time
            // minus two minutes.
            dataAtualMenosDoisMinutos = (Convert.ToDateTime(configuracao.DataInicialSistema.ToString("yyyy-MM-dd") + " " +
                                                            DateTime.Now.AddMinutes(-2).ToString("HH:mm:ss")));
            while (qtdItemRecebidoApi == -1 || qtdItemRecebidoApi > qtdMaxItensPorRequisicao)
            {
                var qtdItensIncluidosNaLista = 0;
                var requisicoesApi = new RequisicoesApi<BuscaVendedor>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao);
                var vendedoresApi = requisicoesApi.BuscarTodos(EnumIntegracoesUrls.Usuario, dataAtualMenosDoisMinutos);

                // Inserting in Id order keeps the list ordered, which the binary search relies on to skip
                // duplicates returned across overlapping pages.
                foreach (var vendedor in vendedoresApi.OrderBy(x => x.Id))
                {
                    if (UtilitarioBusca.PesquisaBinaria(listaVendedor, nameof(vendedor.Id), vendedor.Id,false) == null)
                    {
                        // Index of the first larger Id, or -1, which means append at the end.
                        var posicao = listaVendedor.FindIndex(x => x.Id.CompareTo(vendedor.Id) > 0);
                        listaVendedor.Insert(posicao < 0 ? listaVendedor.Count : posicao, vendedor);
                        qtdItensIncluidosNaLista++;
                    }
                }

                // The cumulative list size is compared, not the page size, and a page with no new
                // Ids sets 0 and ends the loop. Example: a first page of 150 new vendors gives 150
                // > 140, so the next request starts at midnight of the newest DataUltimaAlteracao.
                // If that request returns only known Ids, the loop stops. A first page of 100
                // stops at once.
                qtdItemRecebidoApi = qtdItensIncluidosNaLista > 0 ? listaVendedor.Count : 0;
                if (qtdItemRecebidoApi > qtdMaxItensPorRequisicao)
                {
                    dataUltimoRecebidoVendedor = listaVendedor.OrderBy(x => x.DataUltimaAlteracao).Last().DataUltimaAlteracao;
                    dataAtualMenosDoisMinutos = Convert.ToDateTime(dataUltimoRecebidoVendedor.ToString("yyyy-MM-dd"));
                }
            }

            return listaVendedor;
        }

        public static List<BuscaVendedor> BuscarTodosVendedoresComUsuarioSistema(BancoContextoBase contexto, Configuracao configuracao)
        {
            var buscarTodosVendedores = BuscarTodosVendedores(configuracao);

            // Without a context, the API list is returned with UsuarioSistema left as received.
            if (contexto == null)
                return buscarTodosVendedores;

            var servico = new BuscarUsuarioServico(contexto);
            // The key is the vendor Id. The value joins that vendor's users ordered by code, e.g.
            // "3 - NomeA | 8 - NomeB", and Distinct collapses identical repeated entries.
            var usuariosVendedor = servico.BuscarUsuariosVinculadosIdMobile().GroupBy(vinculo => vinculo.CodigoMobileApi)
                                                                             .ToDictionary(vinculo => vinculo.Key,
                                                                                           vinculo => string.Join(" | ", vinculo.OrderBy(usuario => usuario.CodigoUsuario)
                                                                                                                                .Select(usuario => $"{usuario.CodigoUsuario} - {usuario.NomeUsuario}")
                                                                                                                                .Distinct()));

            foreach (var vendedor in buscarTodosVendedores)
            {
                // Vendors with no linked user get an empty string.
                vendedor.UsuarioSistema = usuariosVendedor.TryGetValue(vendedor.Id, out var usuario) ? usuario : string.Empty;
            }

            return buscarTodosVendedores;
        }
    }
}
