/*
 * Pushes stock levels for the configured company and branch to the remote stock API.
 * IntegrarEstoque reads kardex rows and overlays warehouse balances through
 * VerificarEstoqueAlmoxarifado. It then reads the order settings to decide whether pending order
 * quantities are subtracted. Each row is mapped with PopularEstoqueIntegracao, and the list is
 * sent through IntegrarEmLote in batches of ten. Request and validation errors are written to the
 * error log through ExceptionServico rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Estoque;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Repositorio.Estoque;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Estoque;
using Mivorio.MercosMobile.Entidades.RetornoErros;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System.Text.RegularExpressions;

namespace Mivorio.MercosMobile.Servicos.Estoque
{
    public class EstoqueServico
    {
        private readonly Entidades.Configuracao.Configuracao _configuracao;
        private readonly BancoContexto _contexto;
        private readonly RequisicoesApi<EstoqueIntegracao> _requisicaoApi;
        private readonly ExceptionServico _exceptionServico;

        public EstoqueServico(Entidades.Configuracao.Configuracao configuracao, BancoContexto contexto)
        {
            _configuracao = configuracao;
            _contexto = contexto;
            // One API client is built per service from the configuration's tokens and environment
            // flag, and it is reused for every batch.
            _requisicaoApi = new RequisicoesApi<EstoqueIntegracao>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _exceptionServico = new ExceptionServico(contexto);
        }

        /// <summary>
        /// Sends one material's stock as a single request. A failure is logged against the material
        /// code instead of propagating.
        /// </summary>
        private void Integrar(DadosConsultaEstoqueKardex estoqueKardex, bool utilizarPedidosPendentesEstoque)
        {
            try
            {
                _requisicaoApi.Alterar(PopularEstoqueIntegracao(estoqueKardex, utilizarPedidosPendentesEstoque), EnumIntegracoesUrls.AjustarEstoque);
            }
            catch (Exception ex)
            {
                _exceptionServico.InserirLogErro(ex.Message, _configuracao, Convert.ToInt64(estoqueKardex.CodigoMaterial), TipoServicoIntegracao.EstoqueIntegracao);
            }
        }

        private void IntegrarEmLote(List<EstoqueIntegracao> listaEstoqueKardex)
        {
            try
            {
                // Items go out in batches of ten: for 25 items, i takes 0, 10 and 20, which gives
                // batches of 10, 10 and 5.
                for (int i = 0; i < listaEstoqueKardex.Count; i += 10)
                {
                    var itensLote = listaEstoqueKardex.Skip(i).Take(10).ToList();

                    bool repetirComReduzido = false;

                    // A batch may be resent several times. After a validation failure the rejected
                    // products are removed and the rest are sent again, until the API reply
                    // carries no validation text or the batch is empty.
                    do
                    {
                        repetirComReduzido = false;

                        var retorno = _requisicaoApi.AlterarEmLote(itensLote, EnumIntegracoesUrls.AjustarEstoqueEmLote);

                        // Only a reply containing this validation text is parsed. Any other reply
                        // ends the loop for this batch.
                        if (retorno.Contains("Ocorreram erros de validação"))
                        {
                            var retornoObjeto = JsonConvert.DeserializeObject<RetornoRequisicaoErro>(retorno);

                            if (retornoObjeto.erros != null && retornoObjeto.erros.Count > 0)
                            {
                                // A HashSet means a product named in several messages is removed
                                // once, though each of its messages is still logged.
                                var codigosErro = new HashSet<long>();

                                // Each error is a string array whose second element holds the
                                // message. The product code is read from the digits after
                                // "produto", so "produto 123" yields 123. Messages without that
                                // pattern are neither logged nor used for removal.
                                foreach (string[] texto in retornoObjeto.erros)
                                {
                                    var match = Regex.Match(texto[1], @"produto (\d+)");

                                    if (match.Success)
                                    {
                                        var codigoErro = Convert.ToInt64(match.Groups[1].Value);

                                        codigosErro.Add(codigoErro);
                                        _exceptionServico.InserirLogErro(texto[1], _configuracao, codigoErro, TipoServicoIntegracao.EstoqueIntegracao);
                                    }
                                }

                                if (codigosErro.Count > 0)
                                {
                                    // Example: with products 5, 7 and 9 in the batch and errors
                                    // naming 7, the resend carries only 5 and 9.
                                    itensLote = itensLote.Where(x => !codigosErro.Contains(x.CodigoProduto)).ToList();
                                    repetirComReduzido = codigosErro.Count > 0;
                                }
                            }
                        }
                        else
                        {
                            repetirComReduzido = false;
                        }

                    } while (repetirComReduzido && itensLote.Count > 0);
                }
            }
            catch (Exception ex)
            {
                // The catch wraps the whole batch loop, so one exception stops all remaining
                // batches. It is logged once, with every product code of the full list in the
                // message and attached to the first product.
                _exceptionServico.InserirLogErro($"{ex.Message}. Lista produtos: {string.Join(",", listaEstoqueKardex.Select(x => x.CodigoProduto.ToString()))}", _configuracao, listaEstoqueKardex.FirstOrDefault().CodigoProduto, TipoServicoIntegracao.EstoqueIntegracao);
            }
        }

        /// <summary>
        /// Replaces each kardex row's NumeroEstoque with the warehouse balance for the same
        /// material code. Rows with no warehouse match keep the kardex value, and if several
        /// warehouse rows share a code, the last one wins. An empty input skips the lookup
        /// entirely.
        /// </summary>
        private void VerificarEstoqueAlmoxarifado(ref List<DadosConsultaEstoqueKardex> estoqueKardex)
        {
            if (estoqueKardex.Count > 0)
            {
                // Codes are collected first so the warehouse balances for the configured company
                // and branch come back from a single call.
                var listaCodigosMateriais = new List<int?>();

                estoqueKardex.ForEach(x =>
                {
                    listaCodigosMateriais.Add(x.CodigoMaterial);
                });

                var estoqueAlmoxarifado = new BuscaEstoqueServico(_contexto).BuscaTodosDadosAlmoxarifadoIntegracaoMaterialMercos(listaCodigosMateriais, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

                foreach (var itemEstoqueAlmoxarifado in estoqueAlmoxarifado)
                {
                    foreach (var item in estoqueKardex)
                    {
                        if (item.CodigoMaterial == itemEstoqueAlmoxarifado.CodigoMaterial)
                        {
                            item.NumeroEstoque = itemEstoqueAlmoxarifado.NumeroEstoque;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Public entry point. The warehouse overlay must run before mapping, because
        /// PopularEstoqueIntegracao reads NumeroEstoque.
        /// </summary>
        public void IntegrarEstoque()
        {
            var estoqueKardex = new BuscaEstoqueServico(_contexto).BuscaTodosDadosConsultaEstoqueKardexIntegracaoMaterialMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            VerificarEstoqueAlmoxarifado(ref estoqueKardex);

            var configuracao = new PedidoRepositorio(_contexto).BuscarConfiguracoesPedidos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            // A missing order configuration counts as false, so stock is sent without subtracting
            // pending orders.
            var utilizarPedidosPendentesEstoque = configuracao?.ValidaEstoqueQuantidadePedidoAnterior ?? false;

            var listaEstoqueIntegracao = new List<EstoqueIntegracao>();

            estoqueKardex.ForEach(x =>
            {
                listaEstoqueIntegracao.Add(PopularEstoqueIntegracao(x, utilizarPedidosPendentesEstoque));
            });

            IntegrarEmLote(listaEstoqueIntegracao);
        }

        /// <summary>
        /// Maps a row to the payload. With the flag on, NumeroEstoque 50 and
        /// NumeroQuantidadePedidos 12 send 38; with it off, 50 is sent.
        /// </summary>
        private EstoqueIntegracao PopularEstoqueIntegracao(DadosConsultaEstoqueKardex estoqueKardex, bool utilizarPedidosPendentesEstoque)
        {
            return new EstoqueIntegracao
            {
                CodigoProduto = estoqueKardex.CodigoMaterial,
                Estoque = utilizarPedidosPendentesEstoque ? estoqueKardex.NumeroEstoque - estoqueKardex.NumeroQuantidadePedidos : estoqueKardex.NumeroEstoque
            };
        }
    }
}
