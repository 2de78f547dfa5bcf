/*
 * Base class for Syn integration services. A subclass supplies BuscarDados, which loads data of
 * type U. The constructor creates the integration object of type T by reflection and looks up the
 * branch's entity. Integrar loads the data, sends it through that object and, on success, records
 * the returned ids in the integration log table. In every case it returns a LogIntegracao holding
 * the status, a message and the number of integrated entries. GeradorFiltros builds the LinqKit
 * predicate that subclasses can use to select the documents.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Enumeradores;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.IntegracaoSyn.Entidades;
using Mivorio.Empresarial.IntegracaoSyn.Servicos;
using Mivorio.IntegracaoSyn;
using Mivorio.IntegracaoSyn.Api;
using Mivorio.IntegracaoSyn.Entidades;
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;
using System;
using System.Linq;
using LogIntegracao = Mivorio.Empresarial.IntegracaoSyn.Entidades.LogIntegracao;
using System.Linq.Expressions;
using Mivorio.Empresarial.BD.Consultas;
using LinqKit;

namespace Mivorio.Empresarial.IntegracaoSyn
{
    public abstract class ServicoBase<T, U> where T : IIntegracao<U>
    {
        protected TipoServico _tipoServico;
        protected readonly BancoContextoBase _contexto;
        protected readonly Entidade _entidadeFilial;
        protected readonly int _codigoFilial;

        protected readonly ApiSyn _api = new ApiSyn();

        private readonly IIntegracao<U> _integracao;
        protected abstract U BuscarDados(FiltrosIntegracao filtros);

        protected delegate string DelegateMensagemLog(string checkbox, DateTime data);

        protected ServicoBase(BancoContextoBase contexto, TipoServico tipoServico, DadosErp dadosErp, int codigoFilial)
        {
            _contexto = contexto;
            _tipoServico = tipoServico;
            _codigoFilial = codigoFilial;

            // T must have a constructor taking (DadosErp, TipoServico). If it does not, Activator
            // throws at runtime rather than at compile time.
            _integracao = (IIntegracao<U>)Activator.CreateInstance(typeof(T), dadosErp, _tipoServico);
            _entidadeFilial = BuscarEntidadeFilial(codigoFilial);
        }

        private Entidade BuscarEntidadeFilial(int codigoFilial)
        {
            // Joins each branch to the entity whose Codigo equals the branch's CodigoEntidade,
            // keeps the branch with the given code and returns its entity, or null when there is
            // no match.
            return _contexto.Filiais.SelectMany(
                                        filial => _contexto.Entidades.Where(x => x.Codigo == filial.CodigoEntidade),
                                        (filial, entidade) => new { filial, entidade })
                                    .Where(h => h.filial.Codigo == codigoFilial)
                                    .Select(h => h.entidade)
                                    .FirstOrDefault();
        }

        private string MensagemLog(string checkbox, DateTime data)
        {
            // In the "dd/MM/yyyy" format, "/" is the current culture's date separator, so the text
            // can vary with culture.
            return checkbox + " (" + data.ToString("dd/MM/yyyy") + ")";
        }

        private Log GerarLog(DelegateMensagemLog mensagemLog, string checkbox, DateTime data, StatusRequisicao status, bool semRegistro = false)
        {
            // When semRegistro is true, the message gets a prefix saying there are no records to
            // integrate for that menu.
            return new Log { Erro = (semRegistro ? "Não existe registros para integrar no menu: " : "") + mensagemLog(checkbox, data), Status = status };
        }

        /// <summary>
        /// Write-only, and it simply forwards the API to the integration object.
        /// </summary>
        public IApiSyn Api { set => _integracao.Api = value; }

        public LogIntegracao Integrar(FiltrosIntegracao filtros, string checkbox)
        {
            Log log;
            var dadosIntegrar = BuscarDados(filtros);

            // When there is no data, nothing is sent and the result is a failure with the "no
            // records" prefix.
            if (dadosIntegrar != null)
            {
                var respostaIntegracao = _integracao.Integrar(dadosIntegrar, filtros.DataEmissaoInicial);

                // Both a null response and an unsuccessful one count as failure, and the log table
                // is then left untouched.
                if (respostaIntegracao != null && respostaIntegracao.Sucesso)
                {
                    log = GerarLog(MensagemLog, checkbox, filtros.DataEmissaoInicial, StatusRequisicao.Sucesso);

                    // Dados.DadosId is read only on this success path.
                    new GeracaoLogIntegracaoSynServico<U>(_contexto).AtualizarTabelaLogIntegracaoSyn(dadosIntegrar, respostaIntegracao.Dados.DadosId);
                }
                else
                    log = GerarLog(MensagemLog, checkbox, filtros.DataEmissaoInicial, StatusRequisicao.Falha);
            }
            else
                log = GerarLog(MensagemLog, checkbox, filtros.DataEmissaoInicial, StatusRequisicao.Falha, true);

            return new LogIntegracao()
            {
                Integracoes = RetornarNumeroLancamentosIntegrados(dadosIntegrar),
                Status = log.Status,
                Mensagem = log.Erro
            };
        }

        /// <summary>
        /// Reflection on the runtime type returns 0 when the data is null or has no
        /// NumeroLancamentosIntegrados property. Otherwise the dynamic value is converted to int.
        /// </summary>
        private int RetornarNumeroLancamentosIntegrados(dynamic dado)
        {
            return dado != null &&
                                 (dado?.GetType().GetProperty("NumeroLancamentosIntegrados") != null) ?
                                 dado.NumeroLancamentosIntegrados :
                                 0;
        }

        public ExpressionStarter<Ifiltros> GeradorFiltros(FiltrosIntegracao filtros)
        {
            // The date bounds form a half-open range: DataEmissaoInicial is included and
            // DataEmissaoFinal is excluded, and documents with no emission date never match.
            ExpressionStarter<Ifiltros> filtro = PredicateBuilder.New<Ifiltros>()
                .And(x => x.CodigoEmpresa == filtros.CodigoEmpresa)
                .And(x => x.CodigoFilial == filtros.CodigoFilial)
                .And(x => x.DataEmissao.HasValue && x.DataEmissao >= filtros.DataEmissaoInicial)
                .And(x => x.DataEmissao.HasValue && x.DataEmissao < filtros.DataEmissaoFinal);

            // The result of And is not reassigned, so this relies on ExpressionStarter.And
            // updating filtro in place.
            if (filtros.NumeroDocumentoInicial.HasValue)
                filtro.And(x => Convert.ToInt32(x.NumeroDocumento) >= filtros.NumeroDocumentoInicial);

            if (filtros.NumeroDocumentoFinal.HasValue)
                filtro.And(x => Convert.ToInt32(x.NumeroDocumento) <= filtros.NumeroDocumentoFinal);

            // This is a substring match, not an equality test.
            if (!string.IsNullOrEmpty(filtros.CodigoSerieNota))
                filtro.And(x => x.CodigoSerieNota.Contains(filtros.CodigoSerieNota));
            return filtro;
        }
    }
}
