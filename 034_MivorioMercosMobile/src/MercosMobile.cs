/*
 * Front door for running sync jobs against the Mercos API. The constructor packs company, branch,
 * user, tokens, date range and the environment flag into one Configuracao. Each integration call
 * then hands that object, plus the database context, to the matching service classes.
 * ExecutarIntegracao picks a group of services by integration type, runs them in a fixed order,
 * and logs any exception that escapes them instead of rethrowing it. The vendor search and the
 * title removal are separate public entry points that use the same configuration and context, but
 * without that catch.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Vendedor;
using Mivorio.MercosMobile.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.MercosMobile.Requisicoes.Financeiro;
using Mivorio.MercosMobile.Servicos.Cliente;
using Mivorio.MercosMobile.Servicos.Estoque;
using Mivorio.MercosMobile.Servicos.Financeiro;
using Mivorio.MercosMobile.Servicos.NotaFiscal;
using Mivorio.MercosMobile.Servicos.Pedido;
using Mivorio.MercosMobile.Servicos.Produto;
using Mivorio.MercosMobile.Servicos.Vededor;
using System;
using System.Collections.Generic;

namespace Mivorio.MercosMobile
{

    public class MercosMobile
    {
        /// <summary>
        /// Built once in the constructor and passed to every service call; it is never replaced
        /// afterwards.
        /// </summary>
        private readonly Configuracao _configuracao;
        /// <summary>
        /// May be null. In that case the environment check marks the run as homologação, and the
        /// vendor search returns vendors without linked system users.
        /// </summary>
        private readonly BancoContexto _contexto;
        private readonly ExceptionServico _logException;


        public MercosMobile(int codigoEmpresa, int codigoFilial, DateTime dataInicialSistema, DateTime dataFinalSistema,
            int codigoUsuario, string aplicacaoToken, string empresaToken, BancoContexto contexto = null, bool enviaBloqueio = true)
        {
            _contexto = contexto;
            _configuracao = DefinirConfiguracoes(codigoEmpresa, codigoFilial, codigoUsuario, aplicacaoToken, empresaToken, dataInicialSistema, dataFinalSistema, contexto, enviaBloqueio);
            _logException = new ExceptionServico(_contexto);
        }

        private Configuracao DefinirConfiguracoes(int codigoEmpresa, int codigoFilial, int codigoUsuario, string aplicacaoToken, string empresaToken, DateTime dataInicialSistema, DateTime dataFinalSistema, BancoContexto contexto, bool enviaBloqueio)
        {
            return new Configuracao()
            {
                CodigoEmpresa = codigoEmpresa,
                CodigoFilial = codigoFilial,
                CodigoUsuario = codigoUsuario,
                AplicacaoToken = aplicacaoToken,
                EmpresaToken = empresaToken,
                DataInicialSistema = dataInicialSistema,
                DataFinalSistema = dataFinalSistema,
                Homologacao = ValidarAmbienteMobile(contexto, codigoEmpresa, codigoFilial),
                EnviaBloqueio = enviaBloqueio
            };
        }

        /// <summary>
        /// Homologacao ends up false only when three things hold: a context exists, the order
        /// configuration for the company and branch is found, and its AmbienteMobile is exactly
        /// true. A null context, a missing configuration (the ?. yields null) or a false flag all
        /// give true.
        /// </summary>
        private bool ValidarAmbienteMobile(BancoContexto contexto, int codigoEmpresa, int codigoFilial)
        {
            return contexto == null || new Empresarial.Repositorio.Faturamentos.Pedidos.PedidoRepositorio(contexto).BuscarConfiguracoesPedidos(codigoEmpresa, codigoFilial)?.AmbienteMobile != true;
        }

        private void IntegracoesEstoque()
        {
            new EstoqueServico(_configuracao, _contexto).IntegrarEstoque();
        }

        private void IntegracoesProduto()
        {
            // These calls run one after another. If any of them throws, the rest of this group is
            // skipped, and the error is logged once by ExecutarIntegracao.
            CategoriaServico.IntegrarCategoria(_contexto, _configuracao);
            ProdutoServico.IntegrarProduto(_contexto, _configuracao);
            TabelaPrecoServico.IntegrarTabelaPreco(_contexto, _configuracao);
            TabelaPrecoItemServico.IntegrarTabelaPrecoItem(_contexto, _configuracao);
            IcmStServico.IntegrarIcmsSt(_contexto, _configuracao);
            ImagemUrlServico.IntegrarImagemUrl(_contexto, _configuracao);
        }

        private void IntegracoesFinanceiro()
        {
            CondicaoPagamentoServico.IntegrarCondicoesPagamento(_contexto, _configuracao);
            TitulosServico.IntegrarTitulos(_contexto, _configuracao);
        }

        private void ExportacoesCliente()
        {
            new Servicos.Cliente.ClienteServico(_contexto, _configuracao).ExportarCliente();
            ClienteTabelaPrecoServico.IntegrarTabelasPrecoCliente(_contexto, _configuracao);
        }

        private void ImportacoesCliente()
        {
            new Servicos.Cliente.ClienteServico(_contexto, _configuracao).ImportarCliente();
        }

        private void IntegracoesPromocao()
        {
            PromocaoServico.IntegrarPromocoes(_contexto, _configuracao);
        }

        private void IntegracoesPedido()
        {
            // Order types, order download and status updates run in this sequence; a throw from
            // one skips the calls after it.
            new TipoPedidoServico(_contexto, _configuracao).IntegrarTipoPedidos();
            new PedidoServico(_configuracao, _contexto).BaixarPedido();
            new StatusPedidoServico(_configuracao, _contexto).AtualizarPedidos();
        }

        private void IntegracoesNotaFiscal()
        {
            new NotaFiscalServico(_configuracao, _contexto).EnviarAtualizarNotasFiscais();
        }

        public void ExecutarIntegracao(EnumTipoIntegracao tipoIntegracao)
        {
            try
            {
                // Enum values without a case fall through and do nothing, with no log entry.
                switch (tipoIntegracao)
                {
                    case EnumTipoIntegracao.Produto:
                        IntegracoesProduto();
                        break;
                    case EnumTipoIntegracao.Estoque:
                        IntegracoesEstoque();
                        break;
                    case EnumTipoIntegracao.ExportacaoCliente:
                        ExportacoesCliente();
                        break;
                    case EnumTipoIntegracao.ImportacaoCliente:
                        ImportacoesCliente();
                        break;
                    case EnumTipoIntegracao.Financeiro:
                        IntegracoesFinanceiro();
                        break;
                    case EnumTipoIntegracao.Promocao:
                        IntegracoesPromocao();
                        break;
                    case EnumTipoIntegracao.NotaFiscal:
                        IntegracoesNotaFiscal();
                        break;
                    case EnumTipoIntegracao.Pedido:
                        IntegracoesPedido();
                        break;
                }
            }
            catch (Exception ex)
            {
                // Logged with record code 0 and the general integration type, since the failing
                // record is not known at this level. The message adds the inner exception's
                // message after " | ", or nothing when there is none.
                _logException.InserirLogErro($"Erro geral ao executar integração: {ex.Message} | {(ex.InnerException != null ? ex.InnerException.Message : "")}", _configuracao, 0, TipoServicoIntegracao.IntegracaoGeral);
            }
        }

        public List<BuscaVendedor> ExecutarBuscaTodosVendedores()
        {
            // Unlike ExecutarIntegracao, exceptions from this search reach the caller.
            return VendedorServicos.BuscarTodosVendedoresComUsuarioSistema(_contexto, _configuracao);
        }

        public void IntegrarExcluirTitulosPorLancamentoOuFaturamento(int? codigoLancamento = default, int? codigoNotaFaturamento = default)
        {
            // Both codes default to null; TitulosServico decides how each one is used.
            TitulosServico.IntegrarExcluirTitulosPorLancamentoOuFaturamento(_contexto, _configuracao, codigoLancamento, codigoNotaFaturamento);
        }
    }
}
