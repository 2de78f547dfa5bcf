/*
 * Keeps customer records in step between the local database and the remote Mercos API, in both
 * directions. The public export first pushes customer segments, then each customer: it inserts or
 * updates the customer remotely, then sends salesperson releases and payment conditions. It then
 * makes a second pass that sends deletions, drops integrated customers that have no salesperson,
 * and finally posts carriers. The public import pulls remote customers that are not deleted and
 * have a Cnpj, and either updates the matching local entity or creates a new entity with its link
 * record. Link records (EntidadeIntegracaoApi, ClienteSegmentoIntegracaoApi) pair local codes with
 * remote ids and store the last integration time, which is compared against change timestamps to
 * decide what to resend.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.MercosMobile.Entidades.Cliente;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Email = Mivorio.MercosMobile.Entidades.Cliente.Email;

namespace Mivorio.MercosMobile.Servicos.Cliente
{
    /// <summary>
    /// Builds on ClienteServicoBase, which supplies _configuracao, the lookup services, the error
    /// logger and the request builders (the Popular* methods) used throughout.
    /// </summary>
    public class ClienteServico : ClienteServicoBase
    {
        private readonly RequisicoesApi<ClienteRequest> _clienteRequisicoes;
        private readonly RequisicoesApi<ClienteLiberacao> _clienteLiberacaoRequisicoes;
        private readonly RequisicoesApi<ClienteSegmento> _clienteSegmentoRequisicoes;
        private readonly RequisicoesApi<ClienteCondicoesPagamento> _clienteConficoesPagamentoRequisicoes;
        private readonly RequisicoesApi<ClienteMotivosBloqueio> _clienteMotivosBloqueiosRequisicoes;
        private readonly RequisicoesApi<ClienteTransportador> _clienteTrasportadorRequisicoes;
        private readonly BancoContextoBase _contexto;
        private readonly string token;

        public ClienteServico(BancoContexto contexto, Entidades.Configuracao.Configuracao configuracao) : base(contexto, configuracao)
        {
            // All six API clients share the same application token, company token, homologation
            // flag and the "v1" API version, so they all address the same environment.
            _clienteRequisicoes = new RequisicoesApi<ClienteRequest>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _clienteTrasportadorRequisicoes = new RequisicoesApi<ClienteTransportador>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _clienteLiberacaoRequisicoes = new RequisicoesApi<ClienteLiberacao>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _clienteSegmentoRequisicoes = new RequisicoesApi<ClienteSegmento>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _clienteConficoesPagamentoRequisicoes = new RequisicoesApi<ClienteCondicoesPagamento>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _clienteMotivosBloqueiosRequisicoes = new RequisicoesApi<ClienteMotivosBloqueio>(configuracao.AplicacaoToken, configuracao.EmpresaToken, configuracao.Homologacao, "v1");
            _contexto = contexto;
            token = configuracao.AplicacaoToken;
        }

        #region Exportar

        /// <summary>
        /// Exports one customer. The link record is looked up by entity code plus the configured
        /// company and branch, and its presence decides whether the customer is inserted or
        /// updated.
        /// </summary>
        private void ExportarCliente(EntidadeApi entidade)
        {
            var entidadeIntegracao = _buscaEntidadeServico.BuscarEntidadeIntegracaoApi(entidade.Codigo, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
            try
            {
                // This runs before the request is built because IntegrarMotivoBloqueio writes
                // entidade.MotivoBloqueio, which the insert and update payloads then carry.
                if (entidade.Bloqueado && _configuracao.EnviaBloqueio)
                {
                    IntegrarMotivoBloqueio(entidade);
                }

                // With no link the customer is inserted. A link whose DataIntegracao is not older
                // than UltimaAlteracao is resent; a stale one is skipped and passed on unchanged.
                if (entidadeIntegracao == null)
                {
                    entidadeIntegracao = InserirCliente(entidade);
                }
                else if (entidadeIntegracao != null && entidade.UltimaAlteracao >= entidadeIntegracao.DataIntegracao)
                {
                    entidadeIntegracao = AlterarExcluirCliente(entidade, entidadeIntegracao);
                }

                // Releases and payment conditions are resent on every run, even for unchanged
                // customers. When the insert or update returned null, both steps do nothing.
                ExportarClienteLiberacao(entidade, entidadeIntegracao);
                ExportarClienteCondicaoPagamento(entidade, entidadeIntegracao);
            }
            catch (Exception e)
            {
                // Any failure for this customer is logged against its entity code, and the batch
                // goes on to the next customer.
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidade.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.IntegracaoApi);
            }
        }

        /// <summary>
        /// Sends a customer through the update and delete path only when it already has a link that
        /// is not flagged Excluido, whatever its timestamps say. Customers that were never exported
        /// are ignored.
        /// </summary>
        private void IntegrarClienteInativo(EntidadeApi entidade)
        {
            try
            {
                var entidadeIntegracao = _buscaEntidadeServico.BuscarEntidadeIntegracaoApi(entidade.Codigo, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
                if (entidadeIntegracao != null && !entidadeIntegracao.Excluido)
                {
                    AlterarExcluirCliente(entidade, entidadeIntegracao);
                }
            }
            catch (Exception e)
            {
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidade.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.IntegracaoApi);
            }
        }

        /// <summary>
        /// The API answer is read as the new remote id. For example, "1234" creates a link with
        /// CodigoEntidadeApi 1234 and sets CodigoIntegracaoMercos to 1234. An empty or non-positive
        /// answer returns null and saves nothing. A non-numeric answer throws inside Convert and is
        /// logged by the caller.
        /// </summary>
        private EntidadeIntegracaoApi InserirCliente(EntidadeApi entidade)
        {
            var resultado = _clienteRequisicoes.Inserir(PopularClienteRequest(entidade, _configuracao.EnviaBloqueio), EnumIntegracoesUrls.Cliente, entidade.Codigo);
            if (!string.IsNullOrEmpty(resultado) && Convert.ToInt64(resultado) > 0)
            {
                var entidadeIntegracao = base.PopularEntidadeIntegracaoApi(entidade, Convert.ToInt64(resultado));
                _contexto.Inserir(entidadeIntegracao);
                entidade.CodigoIntegracaoMercos = Convert.ToInt32(resultado);
                return entidadeIntegracao;
            }

            return null;
        }

        /// <summary>
        /// The remote id comes from the link, or from the entity's CodigoIntegracaoMercos when no
        /// link is given. An empty response counts as success; any other response returns null and
        /// leaves the link untouched, so DataIntegracao stays old and the customer is retried on
        /// the next run.
        /// </summary>
        private EntidadeIntegracaoApi AlterarExcluirCliente(EntidadeApi entidade, EntidadeIntegracaoApi entidadeIntegracao)
        {
            var retorno = _clienteRequisicoes.Alterar(PopularClienteRequest(entidade, _configuracao.EnviaBloqueio), entidadeIntegracao?.CodigoEntidadeApi ?? entidade.CodigoIntegracaoMercos.Value, EnumIntegracoesUrls.Cliente);
            if (string.IsNullOrEmpty(retorno))
            {
                // For a deleted entity the link row is removed and null is returned, so the
                // release and payment-condition steps are skipped.
                if (entidade.Excluido)
                {
                    _contexto.Deletar(entidadeIntegracao);
                }
                else
                {
                    // Advancing DataIntegracao marks the customer as up to date until its next
                    // local change.
                    entidadeIntegracao.DataIntegracao = DateTime.Now;
                    entidade.CodigoIntegracaoMercos = entidadeIntegracao.CodigoEntidadeApi.Value;
                    _contexto.Atualizar(entidadeIntegracao);
                    return entidadeIntegracao;
                }
            }

            return null;
        }

        /// <summary>
        /// Posts one release for each user linked as a salesperson of the entity, pairing the
        /// remote customer id with the salesperson's remote code.
        /// </summary>
        private void ExportarClienteLiberacao(EntidadeApi entidade, EntidadeIntegracaoApi entidadeIntegracao)
        {
            if (entidadeIntegracao != null)
            {
                foreach (var vendedor in _buscarUsuarioServico.BuscarUsuarioVinculadoVendedorEntidadeMercos(entidade.Codigo).ToList())
                {
                    // Each salesperson has its own try, so one failed release does not block the
                    // others.
                    try
                    {
                        var codigoMercosMobile = ObterCodigoVendedorMercos(vendedor);
                        // Salespeople with no remote code, or with zero, are skipped silently.
                        if (codigoMercosMobile.HasValue && codigoMercosMobile > 0)
                        {
                            _clienteLiberacaoRequisicoes.Inserir(PopularClienteLiberacao(Convert.ToInt64(entidadeIntegracao.CodigoEntidadeApi), Convert.ToInt32(codigoMercosMobile)), EnumIntegracoesUrls.ClienteLiberacao, entidade.Codigo);
                        }
                    }
                    catch (Exception e)
                    {
                        _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidade.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.IntegracaoApi);
                    }
                }
            }
        }

        /// <summary>
        /// Looks first at the mobile-user link record for this company and branch and uses its
        /// CodigoMobileApi. Otherwise it falls back to the user's own CodigoMobile, which may be
        /// null.
        /// </summary>
        private int? ObterCodigoVendedorMercos(Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa.Usuario vendedor)
        {
            var usuarioIntegracao = _buscarUsuarioServico.ObterUsuarioMobile(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, vendedor.Codigo);
            if (usuarioIntegracao is object)
                return Convert.ToInt32(usuarioIntegracao.CodigoMobileApi);
            if (!vendedor.CodigoMobile.HasValue)
                return null;
            return vendedor.CodigoMobile;
        }

        /// <summary>
        /// Collects every remote payment-form id tied to both the remote customer id and the local
        /// entity, and sends them together in one request. Nothing is sent when the list is empty.
        /// </summary>
        private void ExportarClienteCondicaoPagamento(EntidadeApi entidade, EntidadeIntegracaoApi entidadeIntegracao)
        {
            try
            {
                if (entidadeIntegracao != null)
                {
                    var codigosPagamentoLiberados = new List<int>();
                    _buscaEntidadeServico.BuscarFormasPagamentoApiVinculadasEntidade(Convert.ToInt64(entidadeIntegracao.CodigoEntidadeApi), Convert.ToInt64(entidadeIntegracao.CodigoEntidade)).ToList().ForEach(x =>
                    {
                        // The remote payment-form id is cast to int. A null id throws here and is
                        // logged below, so none of this customer's conditions are sent.
                        codigosPagamentoLiberados.Add((int)x.CodigoFormaPagamentoApi.Value);
                    });

                    if (codigosPagamentoLiberados.Count > 0)
                    {
                        _clienteConficoesPagamentoRequisicoes.Inserir(PopularClienteCondicoesPagamento(Convert.ToInt64(entidadeIntegracao.CodigoEntidadeApi), codigosPagamentoLiberados), EnumIntegracoesUrls.ClienteCondicoesPagamento);
                    }
                }
            }
            catch (Exception e)
            {
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidade.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.IntegracaoApi);
            }
        }

        /// <summary>
        /// Syncs one customer group as a segment. It is created remotely only when it has no link
        /// and IntegracaoPedidoWeb is set. A linked group is updated when it changed after its last
        /// integration, or when the flag was turned off. An unflagged group with no link is
        /// ignored.
        /// </summary>
        private void IntegrarSegmentos(EntidadeGrupo entidadeGrupo)
        {
            try
            {
                var clienteSegmentoIntegracaoApi = _buscaEntidadeServico.BuscarClienteSegmentoIntegracaoApi(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, entidadeGrupo.Codigo);
                if (clienteSegmentoIntegracaoApi == null && entidadeGrupo.IntegracaoPedidoWeb)
                {
                    var resultado = _clienteSegmentoRequisicoes.Inserir(PopularClienteSegmento(entidadeGrupo), EnumIntegracoesUrls.Segmentos, entidadeGrupo.Codigo);
                    if (!string.IsNullOrEmpty(resultado) && Convert.ToInt64(resultado) > 0)
                    {
                        _contexto.Inserir(PopularClienteSegmentoIntegracaoApi(entidadeGrupo, Convert.ToInt64(resultado)));
                        // After a successful create or update, every entity in the group gets a
                        // new DataAtualizacao, so the change reaches its customers.
                        AtualizarDataEntidadesVinculadasSegmento(entidadeGrupo);
                    }
                }
                else if ((clienteSegmentoIntegracaoApi != null && entidadeGrupo.DataAtualizacao > clienteSegmentoIntegracaoApi.DataIntegracao) || (clienteSegmentoIntegracaoApi != null && !entidadeGrupo.IntegracaoPedidoWeb))
                {
                    ExcluirAlterarSegmento(entidadeGrupo, clienteSegmentoIntegracaoApi);
                    AtualizarDataEntidadesVinculadasSegmento(entidadeGrupo);
                }
            }
            catch (Exception e)
            {
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidadeGrupo.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.IntegracaoApi);
            }
        }

        /// <summary>
        /// Finds the remote blocking reason with a fixed description, creating it when absent, and
        /// stores its id on the entity. The full list of reasons is fetched on every call for a
        /// blocked customer.
        /// </summary>
        private void IntegrarMotivoBloqueio(EntidadeApi entidade)
        {
            try
            {
                var motivo = _clienteMotivosBloqueiosRequisicoes.BuscarTodos(EnumIntegracoesUrls.MotivoBloqueioCliente).FirstOrDefault(x => x.Motivo == "Cliente Bloqueado Empresarial");

                var motivoBloqueio = "";
                if (motivo == null)
                {
                    motivoBloqueio = _clienteMotivosBloqueiosRequisicoes.Inserir(PopularMotivoBloqueio(), EnumIntegracoesUrls.MotivoBloqueioCliente);
                }
                else
                {
                    entidade.MotivoBloqueio = motivo.Id.Value;
                }


                // When an existing reason was found, motivoBloqueio is still empty, so TryParse
                // fails and the id set above is kept.
                if (int.TryParse(motivoBloqueio, out int codigoBloqueio))
                {
                    entidade.MotivoBloqueio = codigoBloqueio;
                }
            }
            catch (Exception e)
            {
                // The error is logged under the fixed code 1 with the MotivoBloqueio service type,
                // not under the customer's code.
                _exceptionServico.InserirLogErro(e.Message, _configuracao, 1, Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.MotivoBloqueio);
            }
        }

        /// <summary>
        /// Loads every entity and filters by group in memory, saving each match separately.
        /// </summary>
        private void AtualizarDataEntidadesVinculadasSegmento(EntidadeGrupo entidadeGrupo)
        {
            _buscaEntidadeServico.BuscarTodasEntidades().Where(x => x.CodigoGrupo == entidadeGrupo.Codigo).ToList().ForEach(entidade =>
            {
                entidade.DataAtualizacao = DateTime.Now;
                _contexto.Atualizar(entidade);
            });
        }

        /// <summary>
        /// Does nothing when the link has no remote segment id. After a successful update, a group
        /// that is no longer flagged has its link deleted; otherwise the link's integration date is
        /// refreshed.
        /// </summary>
        private void ExcluirAlterarSegmento(EntidadeGrupo entidadeGrupo, ClienteSegmentoIntegracaoApi clienteSegmentoIntegracaoApi)
        {
            if (clienteSegmentoIntegracaoApi.CodigoSegmentoApi != null)
            {
                if (string.IsNullOrEmpty(_clienteSegmentoRequisicoes.Alterar(PopularClienteSegmento(entidadeGrupo), clienteSegmentoIntegracaoApi.CodigoSegmentoApi.Value, EnumIntegracoesUrls.Segmentos)))
                {
                    if (!entidadeGrupo.IntegracaoPedidoWeb)
                    {
                        _contexto.Deletar(clienteSegmentoIntegracaoApi);
                    }
                    else
                    {
                        clienteSegmentoIntegracaoApi.DataIntegracao = DateTime.Now;
                        _contexto.Atualizar(clienteSegmentoIntegracaoApi);
                    }
                }
            }
        }

        /// <summary>
        /// All groups are processed before any customer in the same run.
        /// </summary>
        private void ExportarClientesAtivos(List<EntidadeApi> listaEntidades)
        {
            _contexto.BuscarTodosRegistros<EntidadeGrupo>().ToList().ForEach(x => IntegrarSegmentos(x));
            listaEntidades.ForEach(x => ExportarCliente(x));
        }

        /// <summary>
        /// Sends every entity of the list through the inactive path, then removes integrated
        /// customers that no longer have a salesperson.
        /// </summary>
        private void ExportarClientesInativos(List<EntidadeApi> listaEntidades)
        {
            listaEntidades.ForEach(x => IntegrarClienteInativo(x));
            ValidarVendedoresEntidadesIntegradas();
        }

        private void ExportarTransportadoras(List<EntidadeApi> listaEntidadeTransportadora)
        {
            listaEntidadeTransportadora.ForEach(x => IntegrarTransportadora(x));
        }

        /// <summary>
        /// Carriers are posted on every run with no link record. The API answer is not checked;
        /// only exceptions are logged.
        /// </summary>
        private void IntegrarTransportadora(EntidadeApi entidade)
        {
            try
            {
                var resultado = PopularClienteTransportador(entidade);
                _clienteTrasportadorRequisicoes.Inserir(resultado, EnumIntegracoesUrls.ClienteTransportadora);
            }
            catch (Exception e)
            {
                _exceptionServico.InserirLogErro(e.Message, _configuracao, Convert.ToInt64(entidade.Codigo), Empresarial.BD.Tabelas.MercosMobile.Enumeradores.TipoServicoIntegracao.IntegracaoApi);
            }
        }

        /// <summary>
        /// For each integrated customer of the configured branch and company, one that has no
        /// salesperson at all is marked Excluido and sent through the inactive path, which deletes
        /// its link when the API accepts the update.
        /// </summary>
        private void ValidarVendedoresEntidadesIntegradas()
        {
            foreach (var entidadeIntegracao in _buscaEntidadeServico.BuscarEntidadesIntegradasApiMercos(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa))
            {
                if (ValidarVendedorVinculadoEntidade(entidadeIntegracao.CodigoEntidade))
                {
                    var entidade = _buscaEntidadeServico.BuscarEntidadeIntegrarApi(entidadeIntegracao.CodigoEntidade);
                    entidade.Excluido = true;
                    IntegrarClienteInativo(entidade);
                }
            }
        }

        /// <summary>
        /// Returns true only when the entity exists, has no CodigoVendedor and no
        /// entity-salesperson record. A missing entity, or one with a salesperson code, gives
        /// false.
        /// </summary>
        private bool ValidarVendedorVinculadoEntidade(int codigoEntidade)
        {
            var entidade = _buscaEntidadeServico.BuscarEntidade(codigoEntidade);

            var entidadeVendedor = _buscaEntidadeServico.BuscarEntidadeVendedor(codigoEntidade);

            if (entidade != null)
            {
                if (!entidade.CodigoVendedor.HasValue)
                {
                    return entidadeVendedor is null;
                }
            }

            return false;
        }
        #endregion

        #region Importacao

        private void ImportarClientesAtivos()
        {
            // The remote ids already linked to local entities for this branch and company.
            var listaIds = _buscaEntidadeServico.BuscarEntidadesIntegradasApiMercos(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa).OrderBy(x => x.CodigoEntidadeApi);
            // Remote customers that are deleted or have no Cnpj are never imported.
            var clientes = _clienteRequisicoes.BuscarTodos(EnumIntegracoesUrls.Cliente, _configuracao.DataInicialSistema)
                .Where(x => x.Excluido == false && !string.IsNullOrEmpty(x.Cnpj));
            // Membership is checked on the ids' string forms, so each remote customer is matched
            // against the links with one set lookup.
            var codigosApiIntegrados = new HashSet<string>(listaIds.Select(x => x.CodigoEntidadeApi.ToString()));
            foreach (var cliente in clientes)
            {
                if (codigosApiIntegrados.Contains(cliente.Id.ToString()))
                {
                    var entidadeAtual = _buscaEntidadeServico.BuscarEntidadeEntidadeIntegracaoApi(cliente.Id, _configuracao.CodigoEmpresa, _configuracao.CodigoFilial);
                    // A linked customer is written locally only when its remote UltimaAlteracao is
                    // later than the local DataAtualizacao.
                    if (cliente.UltimaAlteracao > entidadeAtual.DataAtualizacao)
                    {
                        // This builds a fresh entity and carries over the existing entity's key,
                        // so the update targets the stored row.
                        var entidade = PopularEntidade(cliente);
                        entidade.Codigo = entidadeAtual.Codigo;

                        _contexto.Atualizar(entidade);
                    }
                }
                else
                {
                    // An unknown remote customer becomes a new local entity. The code returned by
                    // the insert is then used to create the link record, so later runs take the
                    // update branch.
                    var entidade = PopularEntidade(cliente);
                    var codigoEntidade = _buscaEntidadeServico.InserirEntidade(entidade);
                    var entidadeIntegracao = PopularEntidadeIntegracaoApi(cliente, codigoEntidade);
                    _buscaEntidadeServico.InserirEntidadeIntegracaoApi(entidadeIntegracao);
                }
            }
        }


        /// <summary>
        /// Maps a remote customer to a new active local customer entity. NomeFantasia fills both
        /// name fields; missing text fields become "", and a missing street becomes "Não
        /// Informado.". The document is formatted as a CNPJ when it has more than 11 characters and
        /// as a CPF otherwise.
        /// </summary>
        private Entidade PopularEntidade(ClienteRequest cliente)
        {
            var entidade = new Entidade
            {
                Nome = cliente.NomeFantasia,
                NomeFantasia = cliente.NomeFantasia,
                NumeroCPFCNPJSemFormatacao = cliente.Cnpj,
                NumeroCPFCNPJ = cliente.Cnpj.Length > 11
                        ? UtilitarioTexto.FormatarCnpj(cliente.Cnpj)
                        : UtilitarioTexto.FormatarCpf(cliente.Cnpj),
                Bairro = !string.IsNullOrEmpty(cliente.Bairro) ? cliente.Bairro : "",
                Cliente = true,
                Ativo = true,
                Endereco = string.IsNullOrEmpty(cliente.Rua) ? "Não Informado." : cliente.Rua,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoUsuario = _configuracao.CodigoUsuario,
                CodigoUsuarioAtualizou = _configuracao.CodigoUsuario,
                DataAtualizacao = DateTime.Now,
                DataCadastro = DateTime.Now,
                CEP = !string.IsNullOrEmpty(cliente.Cep) ? cliente.Cep : "",
                Email = cliente.Emails.Count > 0 ? cliente.Emails.FirstOrDefault().Endereco : "",
                NumeroEndereco = !string.IsNullOrWhiteSpace(cliente.Numero) && cliente.Numero.All(char.IsDigit)
                        ? Convert.ToInt32(cliente.Numero)
                        : 0,
                CodigoCidade = ValidarCidade(cliente.Cidade),
                DescricaoComplemento = !string.IsNullOrEmpty(cliente.Complemento) ? cliente.Complemento : "",
                InscricaoEstadual = !string.IsNullOrEmpty(cliente.InscricaoEstadual) ? cliente.InscricaoEstadual : "",
                BoolPermiteGerarRemessa = true,

            };

            // The first phone number's digits are split as a two-digit area code plus the rest; a
            // number with fewer than two digits leaves both fields empty.
            var digitosTelefone = cliente.Telefones.Count > 0
                ? Regex.Replace(cliente.Telefones.First().Numero.ToString(), @"\D", "")
                : "";

            // Example: a number whose digits are "11987654321" gives NumeroDdd "11" and Telefone
            // "987654321".
            entidade.NumeroDdd = digitosTelefone.Length >= 2
                ? digitosTelefone.Substring(0,2)
                : "";

            entidade.Telefone = digitosTelefone.Length >= 2
                ? digitosTelefone.Substring(2)
                : "";

            return entidade;
        }

        /// <summary>
        /// Builds the link between the newly inserted local entity, whose code is cast to int, and
        /// the remote id, stamped with the current time and not excluded.
        /// </summary>
        private EntidadeIntegracaoApi PopularEntidadeIntegracaoApi(ClienteRequest cliente, long codigoEntidade)
        {
            var entidadeIntegracao = new EntidadeIntegracaoApi
            {
                CodigoEntidade = (int)codigoEntidade,
                CodigoEntidadeApi = cliente.Id,
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                DataIntegracao = DateTime.Now,
                Excluido = false
            };

            return entidadeIntegracao;
        }

        /// <summary>
        /// Returns the city of the entity that represents the configured branch, used as the
        /// fallback city for imports.
        /// </summary>
        private Empresarial.BD.Tabelas.Cidade BuscarCidadeEntidadeFilial()
        {
            var entidadeFilial = _buscaEntidadeServico.BuscarEntidadeFilial(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa);
            return _buscaEntidadeServico.BuscarCidadeEntidade(entidadeFilial.CodigoCidade);
        }

        /// <summary>
        /// Accents are removed before the name lookup. An empty name, or a name with no matching
        /// city, falls back to the branch's city, so every imported entity gets a city code.
        /// </summary>
        private int ValidarCidade(string nomeCidade)
        {
            nomeCidade = UtilitarioTexto.RemoverAcentos(nomeCidade);

            if (string.IsNullOrEmpty(nomeCidade))
            {
                return BuscarCidadeEntidadeFilial().Codigo;
            }

            var cidade = _buscaEntidadeServico.BuscarCidadeEntidadeNome(nomeCidade);
            if (cidade == null)
            {
                return BuscarCidadeEntidadeFilial().Codigo;
            }
            return cidade.Codigo;
        }

        #endregion Importacao
        #region Methods

        /// <summary>
        /// Export entry point. Segments and customers go first, then the deletion pass over the
        /// same list, and carriers last.
        /// </summary>
        public void ExportarCliente()
        {
            var entidades = _buscaEntidadeServico.BuscarTodasEntidadesApi(_configuracao.CodigoFilial, _configuracao.DataInicialSistema, true);
            ExportarClientesAtivos(entidades);
            ExportarClientesInativos(entidades);

            // Carriers are loaded separately with the same branch and start-date filter.
            var entidadesTransportadora = _buscaEntidadeServico.BuscarTodasEntidadesTransportadorasApi(_configuracao.CodigoFilial, _configuracao.DataInicialSistema,true);
            ExportarTransportadoras(entidadesTransportadora);
        }

        /// <summary>
        /// Import entry point; only customers are imported.
        /// </summary>
        public void ImportarCliente()
        {
            ImportarClientesAtivos();
        }
        #endregion
    }
}
