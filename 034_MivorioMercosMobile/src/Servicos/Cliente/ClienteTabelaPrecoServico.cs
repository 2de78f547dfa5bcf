/*
 * Sends each integrated entity's linked Mercos price tables to the Mercos client-price-table
 * endpoint. IntegrarTabelasPrecoCliente has to run first, because it sets the static fields that
 * every private helper reads. Since those fields are static, concurrent runs would overwrite each
 * other's configuration and context. For each entity, the linked table codes are collected and
 * de-duplicated, then posted only when the entity has a Mercos id and at least one table.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Negocios.Cadastros;
using Mivorio.Empresarial.Repositorio.Faturamentos.Pedidos;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Produto.TabelaPreco;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.MercosMobile.Servicos.Cliente
{
    public static class ClienteTabelaPrecoServico
    {
        private static Configuracao _configuracao;
        private static RequisicoesApi<TabelaPrecoCliente> _requisicaoApi;
        private static BuscaTabelaPrecoServico _tabelaPrecoServico;
        private static BuscaEntidadeServico _entidadesServico;
        private static ExceptionServico _exceptionServico;

        /// <summary>
        /// The conversion is reached only after the caller has checked that CodigoEntidadeApi has a
        /// value.
        /// </summary>
        private static TabelaPrecoCliente PopularTabelaPrecosEntidade(EntidadeIntegracaoApi entidadeMercos, List<long> listaCodigosTabelasPreco)
        {
            return new TabelaPrecoCliente()
            {
                ClienteId = Convert.ToInt64(entidadeMercos.CodigoEntidadeApi),
                TabelasLiberadas = listaCodigosTabelasPreco
            };
        }

        /// <summary>
        /// Each entity is handled in its own try block, so one failure is logged and the remaining
        /// entities still run.
        /// </summary>
        private static void ConfigurarIntegracao(EntidadeIntegracaoApi entidadeMercos)
        {
            try
            {
                var listaCodigosTabelasPreco = new List<long>();

                ObterTabelasPrecosEntidades(entidadeMercos, listaCodigosTabelasPreco);

                if (entidadeMercos.CodigoEntidadeApi.HasValue && listaCodigosTabelasPreco.Count > 0)
                    _requisicaoApi.Inserir(PopularTabelaPrecosEntidade(entidadeMercos, listaCodigosTabelasPreco.Distinct().ToList()), EnumIntegracoesUrls.ClientesTabelaPreco);
            }
            catch (Exception e)
            {
                // When the entity has no Mercos id, Convert.ToInt64 turns the null into 0 in the
                // log entry.
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidadeMercos.CodigoEntidadeApi), TipoServicoIntegracao.TabelaPrecoCliente);
            }
        }

        /// <summary>
        /// Appends to the list the caller passed in rather than returning a new one.
        /// </summary>
        private static void ObterTabelasPrecosEntidades(EntidadeIntegracaoApi entidadeMercos, List<long> listaCodigosTabelasPreco)
        {
            var codigoTabelasPrecosMercosVinculados = _tabelaPrecoServico.BuscarTabelasPrecosMercosVinculadasEntidade(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, entidadeMercos.CodigoEntidade);

            if (codigoTabelasPrecosMercosVinculados.Count > 0)
                codigoTabelasPrecosMercosVinculados.ForEach(x => { listaCodigosTabelasPreco.Add(x); });
        }

        /// <summary>
        /// Entry point. The static state is assigned here and then used by ConfigurarIntegracao for
        /// each entity returned by the query.
        /// </summary>
        public static void IntegrarTabelasPrecoCliente(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            _requisicaoApi = new RequisicoesApi<TabelaPrecoCliente>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao);
            _tabelaPrecoServico = new BuscaTabelaPrecoServico(contexto);
            _entidadesServico = new BuscaEntidadeServico(contexto);
            _exceptionServico = new ExceptionServico(contexto);

            var entidadesIntegradasMercosVinculadas = _entidadesServico.BuscarEntidadesIntegradasApiMercosComTabelaPreco(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa);

            entidadesIntegradasMercosVinculadas.ForEach(x =>
            {
                ConfigurarIntegracao(x);
            });
        }
    }
}
