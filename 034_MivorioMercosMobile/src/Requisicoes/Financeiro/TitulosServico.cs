/*
 * Pushes receivable instalments to the remote titles API and keeps a local link table in step.
 * IntegrarTitulos visits each integrated entity once and passes every instalment to
 * ConfigurarIntegracao, which chooses insert, update or deletion from the instalment's flags and
 * its link row. IntegrarExcluirTitulosPorLancamentoOuFaturamento marks all instalments of a launch
 * or invoice (plus a grouped slip's launch) for deletion, sends them, then removes their link
 * rows. Both entry points fill the static fields through InstanciarConfiguracoes before any helper
 * reads them. After a successful send, the local copy of the instalment's PDF slip is cleared.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Finaceiro;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Negocios.Cadastros;
using Mivorio.Empresarial.Repositorio.Financeiro;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Financeiro;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.MercosMobile.Requisicoes.Financeiro
{
    public static class TitulosServico
    {
        /// <summary>
        /// These static fields are shared state, replaced on each entry-point call by
        /// InstanciarConfiguracoes.
        /// </summary>
        private static Configuracao _configuracao;
        private static RequisicoesApi<TitulosIntegracao> _titulosRequisicoes;
        private static BuscaFinanceiroServico _financeiroRepositorio;
        private static BuscaEntidadeServico _buscaEntidadeServico;
        private static ExceptionServico _exceptionServico;
        private static BancoContexto _contexto;

        /// <summary>
        /// Método que popula a entidade TitulosIntegracao
        /// </summary>
        private static TitulosIntegracao PopularTitulosIntegracao(EntidadeIntegracaoApi entidade, DadosRetornarTitulosAReceberMercos tituloReceberParcela)
        {
            // Document numbers pad the instalment to two digits: document 1500 with instalment 3
            // gives "1500-03", and instalment 123 stays "1500-123". The PDF falls back from the
            // parcel to the link row and then to an empty array, which encodes as "". A missing
            // payment date stays null. Excluido is true for grouped slips and for titles marked
            // for deletion.
            return new TitulosIntegracao
            {
                CodigoId = tituloReceberParcela.CodigoParcela,
                CodigoCliente = entidade.CodigoEntidadeApi,
                NumeroDocumento = $"{tituloReceberParcela.NumeroDocumento}-{tituloReceberParcela.NumeroParcela.ToString().PadLeft(2, '0')}",
                NumeroParcela = tituloReceberParcela.NumeroParcela,
                DataVencimento = tituloReceberParcela.DataVencimento.ToString("yyyy-MM-dd"),
                DataPagamento = tituloReceberParcela.DataPagamento?.ToString("yyyy-MM-dd"),
                Valor = tituloReceberParcela.Valor,
                PdfBoleto = Convert.ToBase64String(tituloReceberParcela.PdfBoleto ?? tituloReceberParcela.ParcelaIntegracaoApi?.PdfBoleto ?? new byte[0]),
                Observacao = tituloReceberParcela.Observacao ?? "",
                Excluido = tituloReceberParcela.IsBoletoAgrupado || tituloReceberParcela.IsExcluirTitulo
            };
        }

        /// <summary>
        /// Método que popula a entidade TitulosAReceberParcelasIntegracoesApi
        /// </summary>
        private static TitulosAReceberParcelasIntegracoesApi PopularTituloIntegracoesApi(DadosRetornarTitulosAReceberMercos tituloReceberParcela, long codigoParcelaIdMercos)
        {
            // Keeps the PDF in the link row because AtualizarBoletoParcela then clears it from the
            // parcel, and later updates fall back to this copy.
            return new TitulosAReceberParcelasIntegracoesApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoLancamento = tituloReceberParcela.CodigoTituloReceber,
                NumeroParcela = tituloReceberParcela.NumeroParcela,
                PdfBoleto = tituloReceberParcela.PdfBoleto,
                CodigoParcelaApi = codigoParcelaIdMercos,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Método que instância as configurações de requisições, repositorios, serviços 
        /// </summary>
        private static void InstanciarConfiguracoes(BancoContexto contexto, Configuracao configuracao)
        {
            // Must run before any other method here, since all of them read these fields.
            _contexto = contexto;
            _configuracao = configuracao;

            _titulosRequisicoes = new RequisicoesApi<TitulosIntegracao>(_configuracao.AplicacaoToken, _configuracao.EmpresaToken, _configuracao.Homologacao, "v1");
            _financeiroRepositorio = new BuscaFinanceiroServico(_contexto);
            _exceptionServico = new ExceptionServico(_contexto);
            _buscaEntidadeServico = new BuscaEntidadeServico(_contexto);
        }

        /// <summary>
        /// Método que irá verificar se o titulo deverá ser inserido, alterado ou excluído.
        /// </summary>
        private static void ConfigurarIntegracao(EntidadeIntegracaoApi entidade, DadosRetornarTitulosAReceberMercos tituloAReceber)
        {
            try
            {
                // Counts as integrated only when a link row exists with a remote id above 0. A
                // null link makes the lifted comparison false.
                var isTituloIntegrado = tituloAReceber.ParcelaIntegracaoApi?.CodigoParcelaApi > 0L;

                // Inserts only live, ungrouped, unintegrated titles with an open balance above 0.
                var isInserirTitulo = !tituloAReceber.IsExcluirTitulo && !isTituloIntegrado && !tituloAReceber.IsBoletoAgrupado && tituloAReceber.ValorSaldo > 0;

                // The conditional operator binds looser than ||, so an update needs a change newer
                // than the last integration and an integrated title. A null payment date counts as
                // DateTime.MinValue, and a missing link row makes both comparisons false. Example:
                // integrated at 10:00 and changed at 11:00 gives true.
                var isAlterarTitulo = tituloAReceber.DataAtualizacao > tituloAReceber.ParcelaIntegracaoApi?.DataIntegracao ||
                                      (tituloAReceber.DataAtualizacaoBaixa ?? DateTime.MinValue) > tituloAReceber.ParcelaIntegracaoApi?.DataIntegracao ? isTituloIntegrado : false;

                // Deletion only applies to titles already integrated. Grouped slips are left out
                // here.
                var isExcluirTitulo = tituloAReceber.IsExcluirTitulo && isTituloIntegrado && !tituloAReceber.IsBoletoAgrupado;

                // Insert takes priority, and the return keeps the same title from also being
                // updated in this pass.
                if(isInserirTitulo)
                {
                    InserirTitulos(entidade, tituloAReceber);

                    return;
                }

                // Deletion goes through the same update call; the payload's Excluido flag is what
                // marks it deleted remotely.
                if (isAlterarTitulo || isExcluirTitulo)
                {
                    AlterarTitulos(entidade, tituloAReceber);
                }
            }
            catch(Exception ex)
            {
                // The error is logged with the title's Codigo and then swallowed, so the caller's
                // loop goes on. Entry-point callers do not see the failure directly.
                _exceptionServico.InserirLogErro(ex.Message,  _configuracao, Convert.ToInt64(tituloAReceber.Codigo), TipoServicoIntegracao.ExportacaoAReceber);
            }
        }

        /// <summary>
        /// Atualiza o boleto da parcela após enviar para a requisição
        /// </summary>
        private static void AtualizarBoletoParcela(DadosRetornarTitulosAReceberMercos tituloReceberParcela)
        {
            // Nothing was sent from the parcel's own PDF, so there is nothing to clear.
            if (tituloReceberParcela.PdfBoleto is null)
                return;

            // If no parcel matches, FirstOrDefault yields null and the next line throws.
            // ConfigurarIntegracao logs it, but only after the remote call and the link-row write
            // have already happened.
            var buscarParcela = _contexto.BuscarTodosRegistros<TituloReceberParcela>(x=> x.CodigoTituloReceber == tituloReceberParcela.CodigoTituloReceber && x.NumeroParcela == tituloReceberParcela.NumeroParcela).FirstOrDefault();

            // Clearing the PDF stops it being re-read from the parcel on later runs; the link row
            // keeps its copy.
            buscarParcela.PdfBoleto = null;

            _contexto.Atualizar(buscarParcela);
        }

        /// <summary>
        /// Método que realiza a inserção do titulo
        /// </summary>
        private static void InserirTitulos(EntidadeIntegracaoApi entidade, DadosRetornarTitulosAReceberMercos tituloReceberParcela)
        {
            var retornoApi = _titulosRequisicoes.Inserir(PopularTitulosIntegracao(entidade, tituloReceberParcela), EnumIntegracoesUrls.Titulos, tituloReceberParcela.CodigoTituloReceber);

            // Only a positive numeric id is recorded. An empty return saves nothing, so the title
            // still looks unintegrated and the insert is tried again on the next run. A
            // non-numeric return throws and is logged.
            if (!(string.IsNullOrEmpty(retornoApi)) && Convert.ToInt64(retornoApi) > 0)
            {
                _contexto.Inserir(PopularTituloIntegracoesApi(tituloReceberParcela, Convert.ToInt64(retornoApi)));
                AtualizarBoletoParcela(tituloReceberParcela);
            }
        }

        /// <summary>
        /// Método que realiza as alterações dos titulos
        /// </summary>
        private static void AlterarTitulos(EntidadeIntegracaoApi entidade, DadosRetornarTitulosAReceberMercos tituloReceberParcela)
        {
            // ParcelaIntegracaoApi is non-null here, because ConfigurarIntegracao only gets this
            // far when isTituloIntegrado is true.
            var retornoApi = _titulosRequisicoes.Alterar(PopularTitulosIntegracao(entidade, tituloReceberParcela), 
                Convert.ToInt64(tituloReceberParcela.ParcelaIntegracaoApi.CodigoParcelaApi),EnumIntegracoesUrls.Titulos, null);
            
            //Se retornar vazio irá alterar os registros da integração
            if (string.IsNullOrEmpty(retornoApi))
            {
                // Keeps the newly sent PDF, or the previously stored one if the parcel has none.
                tituloReceberParcela.ParcelaIntegracaoApi.PdfBoleto =  tituloReceberParcela.PdfBoleto ?? tituloReceberParcela.ParcelaIntegracaoApi.PdfBoleto;
                // Moving DataIntegracao forward keeps the next run from updating again until the
                // title changes.
                tituloReceberParcela.ParcelaIntegracaoApi.DataIntegracao = DateTime.Now;
                // Mirrors the flag just sent. ExcluirTitulosTabelaIntegracaoApi checks this value
                // before it deletes link rows.
                tituloReceberParcela.ParcelaIntegracaoApi.Excluido = tituloReceberParcela.IsBoletoAgrupado || tituloReceberParcela.IsExcluirTitulo;

                _contexto.Atualizar(tituloReceberParcela.ParcelaIntegracaoApi);
                AtualizarBoletoParcela(tituloReceberParcela);
            }
        }
        
        /// <summary>
        /// Busca as entidades repetidas processadas
        /// </summary>
        private static bool IsEntidadeProcessada(List<EntidadeIntegracaoApi> listaEntidadesProcessadas, EntidadeIntegracaoApi entidade)
        {
            // Two entries match when entity, remote entity, company and branch all agree.
            return listaEntidadesProcessadas.Any(x => x.CodigoEntidade == entidade.CodigoEntidade && x.CodigoEntidadeApi == entidade.CodigoEntidadeApi
            && x.CodigoEmpresa == entidade.CodigoEmpresa && x.CodigoFilial == entidade.CodigoFilial);
        }

        /// <summary>
        /// Método que buscar entidade
        /// </summary>
        private static EntidadeIntegracaoApi BuscarEntidade(int codigoEntidade)
        {
            // Codes of 0 or less return null without a lookup. A later insert or update with a
            // null entity throws inside ConfigurarIntegracao and is logged there.
            if (codigoEntidade > 0) 
                return _buscaEntidadeServico.BuscarEntidadeIntegracaoApi(codigoEntidade, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);

            return null;
        }
        
        /// <summary>
        /// Método para realizar a exclusão dos titulos que foram integrados
        /// </summary>
        private static void ExcluirTitulosTabelaIntegracaoApi(List<DadosRetornarTitulosAReceberMercos> listaTitulosExcluir)
        {
            // An empty list returns quietly.
            if (!(listaTitulosExcluir.Any()))
                return;

            //Se todos os titulos não foram inseridos na integração, irá parar o processo para não dar erros no processamento das entidades
            if (!(listaTitulosExcluir.All(x => x.ParcelaIntegracaoApi?.Excluido ?? true)))
                throw new Exception();

            // Several instalments share one CodigoTituloReceber, so the codes are deduplicated
            // before deletion.
            _financeiroRepositorio.ExcluirIntegracoesApi(listaTitulosExcluir.ConvertAll(x => x.CodigoTituloReceber).Distinct().ToList());
        }

        /// <summary>
        /// Método que realiza a integração dos titulos das entidades
        /// </summary>
        public static void IntegrarTitulos(BancoContexto contexto, Configuracao configuracao)
        {
            InstanciarConfiguracoes(contexto, configuracao);

            // Tracks the entities already handled so that repeated entries in the fetched list are
            // skipped.
            var listaEntidadesProcessadas = new List<EntidadeIntegracaoApi>();
            var listaEntidadesMercos = _buscaEntidadeServico.BuscarEntidadesIntegradasApiMercos(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa);

            foreach (var entidade in listaEntidadesMercos)
            {
                if (IsEntidadeProcessada(listaEntidadesProcessadas, entidade))
                    continue;

                // Titles are fetched with the entity's own branch, not the configured one.
                var listaTitulosAtualizar = _financeiroRepositorio.BuscarTodosTitulosAReceber(entidade.CodigoEntidade, entidade.CodigoFilial);

                foreach (var tituloReceberParcela in listaTitulosAtualizar)
                {
                    ConfigurarIntegracao(entidade, tituloReceberParcela);
                }

                // Recorded only after all of the entity's titles are processed.
                listaEntidadesProcessadas.Add(entidade);
            }
        }

        /// <summary>
        /// Método para realizar a integração somente dos titulos geraldos por um lançamento ou por uma nota.
        /// Método utilizado para realizar a exclusão dos títulos
        /// </summary>
        public static void IntegrarExcluirTitulosPorLancamentoOuFaturamento(BancoContexto contexto, Configuracao configuracao, int? codigoLancamento, int? codigoNotaFaturamento)
        {
            try
            {
                InstanciarConfiguracoes(contexto, configuracao);

                // A null launch or invoice code is passed as 0.
                var listaTitulos = _financeiroRepositorio.BuscarTodosTitulosAReceberPorLancamentoOuFaturamento(codigoLancamento ?? 0, codigoNotaFaturamento ?? 0);

                // The entity of the first title is used for every title. An empty list gives code
                // 0, so the entity is null and nothing is sent.
                var buscarEntidade = BuscarEntidade(listaTitulos?.FirstOrDefault()?.CodigoEntidade ?? 0);

                // When any title is in a grouped slip, the grouping entry's titles are pulled in
                // too, using the first grouped title's grouping code.
                if (listaTitulos.Any(x => x.IsBoletoAgrupado))
                {
                    // Uses the first grouped title's grouping launch. If that
                    // CodigoLancamentoAgrupado is null, .Value throws, and the catch below
                    // rethrows it as the generic failure.
                    listaTitulos.AddRange(_financeiroRepositorio.BuscarTodosTitulosAReceberPorLancamentoOuFaturamento(listaTitulos.First(x => x.IsBoletoAgrupado).CodigoLancamentoAgrupado.Value, 0));
                }

                foreach (var tituloReceberParcela in listaTitulos)
                {
                    // Forcing deletion means unintegrated titles are never inserted here, and
                    // integrated ones are sent with Excluido true.
                    tituloReceberParcela.IsExcluirTitulo = true;

                    ConfigurarIntegracao(buscarEntidade, tituloReceberParcela);
                }

                //Realiza a exclusão dos registro que foram integrados para não dar erro de dados duplicados na proxima integração
                ExcluirTitulosTabelaIntegracaoApi(listaTitulos);
            }
            catch (Exception)
            {
                // The original exception is discarded; the caller only receives this message.
                throw new Exception("Ocorreu uma falha ao excluir os lançamentos integrados com a Mercos!");
            }
        }
    }
}
