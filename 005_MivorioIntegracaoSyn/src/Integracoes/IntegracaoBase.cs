/*
 * Shared send flow for every integration. The constructor fetches an office access token once.
 * Integrar later wraps the subclass's GerarDados text in a DadosInsercao and posts it through
 * Api.Inserir with that cached token.
 */
using System;
using System.Collections.Generic;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.IntegracaoSyn.Api;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Requisicoes;

namespace Mivorio.IntegracaoSyn.Integracoes
{
    public abstract class IntegracaoBase<T> : IIntegracao<T>
    {
        private readonly DadosErp _dadosErp;
        private readonly string _token;
        private readonly TipoServico _tipoServico;

        /// <summary>
        /// Each subclass returns its records as newline-separated text, and that text becomes
        /// DadosInsercao.Dados.
        /// </summary>
        protected abstract string GerarDados(T dados);

        /// <summary>
        /// Replacing Api after construction changes only the Inserir calls. The token was already
        /// fetched through the default ApiSyn, because the initializer runs before the constructor
        /// body.
        /// </summary>
        public IApiSyn Api { get; set; } = new ApiSyn();

        protected IntegracaoBase(DadosErp dadosErp, TipoServico tipoServico)
        {
            _tipoServico = tipoServico;
            _dadosErp = dadosErp;
            // This is a network call during construction. If the result is null, reading .data
            // throws NullReferenceException.
            _token = GerarTokenAcesso(new { cnpj = _dadosErp.CnpjMivorioToken, email = _dadosErp.EmailEscritorio, senha = _dadosErp.CodigoAcessoProducao }).data;
        }

        private DadosInsercao GerarDadosInsercao(T dados, DateTime dataIntegracao)
        {
            return new DadosInsercao
            {
                CnpjCliente = _dadosErp.CnpjCliente,
                Versao = "2.00",
                GrupoLayout = (int)_tipoServico,
                DataDocumentos = dataIntegracao.ToString("dd/MM/yyyy"),
                Dados = GerarDados(dados),
                CnpjsContabilidade = new List<string> { _dadosErp.CnpjEscritorio }
            };
        }

        public RetornoInsercaoDadosSyn Integrar(T dados, DateTime dataIntegracao)
        {
            // GerarDados runs while the request is being built, so a serialization exception is
            // thrown before Inserir is called.
            return Api.Inserir(GerarDadosInsercao(dados, dataIntegracao), _token);
        }

        public RetornoGeracaoToken GerarTokenAcesso(object dados)
        {
            return Api.RetornarTokenEscritorio(dados);
        }
    }
}
