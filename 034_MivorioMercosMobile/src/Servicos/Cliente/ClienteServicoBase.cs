/*
 * Maps ERP entity and entity-group records into the request objects sent to Mercos, and into the
 * local records that link each ERP code to its Mercos code. The constructor builds every lookup
 * service from one BancoContexto, and the mapping helpers query through those services. As a
 * result, building a single client request runs several database reads: contacts, delivery
 * addresses with their cities and states, credit analysis and open financial items. The members
 * are protected so that derived services can call these helpers while they drive the actual
 * integration.
 */
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.Negocios.Cadastros;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Repositorio.Financeiro;
using Mivorio.MercosMobile.Entidades.Cliente;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.MercosMobile.Servicos.Cliente
{
    public class ClienteServicoBase
    {
        protected Configuracao _configuracao;
        protected BuscaEntidadeServico _buscaEntidadeServico;
        protected BuscarUsuarioServico _buscarUsuarioServico;
        protected BuscaFinanceiroServico _buscaFinanceiroServico;
        protected ExceptionServico _exceptionServico;
        /// <summary>
        /// Segments used by BuscarSegmentosVinculados. The list starts empty and nothing in this
        /// class adds to it, so lookups return null until a derived class fills it.
        /// </summary>
        protected List<ClienteSegmento> _clienteSegmentos;

        /// <summary>
        /// All lookup and logging services share the same database context, so they see the same
        /// connection and tracking state.
        /// </summary>
        public ClienteServicoBase(BancoContexto contexto, Configuracao configuracao)
        {
            _configuracao = configuracao;
            _buscaEntidadeServico = new BuscaEntidadeServico(contexto);
            _buscarUsuarioServico = new BuscarUsuarioServico(contexto);
            _buscaFinanceiroServico = new BuscaFinanceiroServico(contexto);
            _exceptionServico = new ExceptionServico(contexto);
            _clienteSegmentos = new List<ClienteSegmento>();
        }

        /// <summary>
        /// Builds the full client payload. Names and addresses are copied as they are, while the
        /// fiscal-exception name and the neighbourhood are truncated to fit length limits.
        /// Contacts, extra addresses and credit limits are loaded from the database for
        /// entidade.Codigo.
        /// </summary>
        protected ClienteRequest PopularClienteRequest(EntidadeApi entidade, bool permiteBloqueio = true)
        {
            var clienteRequest = new ClienteRequest
            {
                RazaoSocial = entidade.RazaoSocial,
                NomeFantasia = MontarNomeClienteMercos(entidade),
                Tipo = entidade.Tipo,
                Cnpj = entidade.Cnpj,
                InscricaoEstadual = entidade.InscricaoEstadual,
                Suframa = entidade.Suframa,               
                Rua = entidade.Rua,
                Numero = entidade.Numero,
                Complemento = entidade.Complemento,
                Cep = entidade.Cep,
                NomeExcecaoFiscal = entidade.NomeExcecaoFiscal != null ? (entidade.NomeExcecaoFiscal.Length >= 20 ? entidade.NomeExcecaoFiscal.Substring(0, 20) : entidade.NomeExcecaoFiscal) : null,              
                Bairro = entidade.Bairro != null && entidade.Bairro.Length >= 30 ? entidade.Bairro.Substring(0, 30) : entidade.Bairro,
                Cidade = entidade.Cidade,
                Estado = entidade.Estado,
                Observacao = entidade.Observacao,
                Emails = ObterEmails(entidade.Email),
                Telefones = ValidarTelefones(entidade.Telefone),
                Contatos = ObterEntidadeContatos(entidade),
                Excluido = entidade.Excluido,
                SegmentoId = entidade.SegmentoId.ToString(),
                EnderecosAdicionais = PopularEnderecosAdicionais(entidade.Codigo),
                LimiteDisponivel = PopularLimiteDisponivelCreditoCliente(entidade.Codigo, entidade.CodigoFilial),
                LimiteTotal = PopularLimiteTotalCreditoCliente(entidade.Codigo),
            };

            // When blocking is not allowed, both fields are sent as null. When it is allowed, a
            // reason code goes out only if the entity is actually blocked.
            if (permiteBloqueio)
            {
                clienteRequest.Bloqueado = entidade.Bloqueado;
                clienteRequest.CodigoMotivoBloqueio = !entidade.Bloqueado ? null : entidade.MotivoBloqueio;
            }
            else
            {
                clienteRequest.Bloqueado = null;
                clienteRequest.CodigoMotivoBloqueio = null;
            }

            return clienteRequest;
        }

        /// <summary>
        /// Prefixes the ERP code to the trade name so the code shows in Mercos. Codigo 123 with
        /// "Loja" gives "123 - Loja"; a null trade name gives "123 -" after Trim.
        /// </summary>
        private static string MontarNomeClienteMercos(EntidadeApi entidade)
        {
            return string.Format("{0} - {1}", entidade.Codigo, entidade.NomeFantasia).Trim();
        }

        /// <summary>
        /// Returns the limit from the credit analysis, or 0 when the entity has none.
        /// </summary>
        private decimal PopularLimiteTotalCreditoCliente(int codigoEntidade)
        {
            var analiseCreditoEntidade = _buscaEntidadeServico.BuscarAnaliseCreditoEntidade(codigoEntidade);

            return analiseCreditoEntidade?.ValorLimite ?? 0.00m;
        }

        /// <summary>
        /// Available credit is the analysed limit minus open receivable balances and received
        /// cheques. A limit of 1000 with balances of 300 and 200 and cheques of 100 gives 400. The
        /// result goes negative when the debts exceed the limit.
        /// </summary>
        private decimal PopularLimiteDisponivelCreditoCliente(int codigoEntidade, int codigoFilial)
        {
            var analiseCreditoEntidade = _buscaEntidadeServico.BuscarAnaliseCreditoEntidade(codigoEntidade);

            // Without a credit analysis the method returns 0 at once and skips the financial
            // queries.
            if (analiseCreditoEntidade == null)
            {
                return 0.00m;
            }

            var titulosAReceber = _buscaFinanceiroServico.BuscarLimiteCreditoDisponivel(codigoEntidade, codigoFilial);
            var chequesRecebidos = _buscaFinanceiroServico.BuscarChequesRecebido(codigoEntidade);

            var somaTitulos = titulosAReceber.Count > 0 ? titulosAReceber.Sum(x => x.ValorSaldo) : 0.00m;
            var somaChequesRecebidos = chequesRecebidos.Count > 0 ? chequesRecebidos.Sum(x => x.Valor) : 0.00m;

            return (analiseCreditoEntidade.ValorLimite - (somaTitulos + somaChequesRecebidos));
        }

        /// <summary>
        /// Converts each delivery address of the entity into an extra address. Every address
        /// triggers two more lookups by city code, one for the city name and one for the state
        /// code.
        /// </summary>
        protected List<EnderecoAdicional> PopularEnderecosAdicionais(int codigoEntidade)
        {
            var entidadesEntrega = _buscaEntidadeServico.BuscarTodosEnderecoEntregasEntidade(codigoEntidade);
            var listaEnderecoAdicional = new List<EnderecoAdicional>();

            foreach (var enderecoEntrega in entidadesEntrega)
            {                
                listaEnderecoAdicional.Add(new EnderecoAdicional
                {
                    Bairro = enderecoEntrega.Bairro,
                    Cep = enderecoEntrega.Cep,
                    Cidade = _buscaEntidadeServico.BuscarCidadeEntidade(enderecoEntrega.CodigoCidade).Nome,
                    Estado = _buscaEntidadeServico.BuscarEstadoPorCodigoCidade(enderecoEntrega.CodigoCidade).Uf,
                    Complemento = enderecoEntrega.Complemento,
                    Endereco = enderecoEntrega.Endereco,
                    Numero = $"{enderecoEntrega.NumeroEntrega}{enderecoEntrega.Letra}"
                });
            }
            return listaEnderecoAdicional;
        }

        /// <summary>
        /// Builds a carrier payload from the entity. Excluido is true whenever the entity is not
        /// flagged as a carrier, which removes non-carriers on the Mercos side.
        /// </summary>
        protected ClienteTransportador PopularClienteTransportadorRequest(EntidadeApi entidade)
        {
            return new ClienteTransportador
            {
                Nome = entidade.RazaoSocial,
                Cidade = entidade.Cidade,
                Estado = entidade.Estado,
                InformacoesAdicionais = entidade.Observacao,
                Telefones = ValidarTelefones(entidade.Telefone),
                Excluido = !entidade.Transportador,
                UltimaAlteracao = DateTime.Now
            };
        }

        /// <summary>
        /// Creates the local link between the ERP entity and its Mercos id, stamped with the
        /// configured company and branch and the current local time.
        /// </summary>
        protected EntidadeIntegracaoApi PopularEntidadeIntegracaoApi(EntidadeApi entidade, long codigoEntidadeMercos)
        {
            return new EntidadeIntegracaoApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoEntidade = entidade.Codigo,
                CodigoEntidadeApi = codigoEntidadeMercos,
                Excluido = entidade.Excluido,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Links an entity group to its Mercos segment id. The link counts as deleted when the
        /// group is not enabled for web orders.
        /// </summary>
        protected ClienteSegmentoIntegracaoApi PopularClienteSegmentoIntegracaoApi(EntidadeGrupo entidadeGrupo, long codigoEntidadeGrupoApi)
        {
            return new ClienteSegmentoIntegracaoApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoGrupoEntidade = entidadeGrupo.Codigo,
                CodigoSegmentoApi = codigoEntidadeGrupoApi,
                Excluido = !entidadeGrupo.IntegracaoPedidoWeb,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// Same shape as the entity link, but it records the Mercos carrier id.
        /// </summary>
        protected EntidadeTransportadoraApi PopularEntidadeTransportadoraApi(EntidadeApi entidade, long codigoEntidadeMercos)
        {
            return new EntidadeTransportadoraApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoEntidade = entidade.Codigo,
                CodigoTransportadoraApi = codigoEntidadeMercos,
                Excluido = entidade.Excluido,
                DataIntegracao = DateTime.Now
            };
        }   

        /// <summary>
        /// Returns null, not an empty list, for a null or empty input. Parts are split on ';'
        /// without trimming, so "a@x; b@y" keeps the leading space on the second address and a
        /// trailing ';' adds an empty address.
        /// </summary>
        protected List<Email> ObterEmails(string emailsCliente)
        {
            List<Email> listaEmail = null;

            if (!string.IsNullOrEmpty(emailsCliente))
            {
                listaEmail = new List<Email>();
                var emails = emailsCliente.Split(';');

                foreach (var email in emails)
                {
                    listaEmail.Add(new Email { Endereco = email });
                }
            }
            return listaEmail;
        }

        /// <summary>
        /// Wraps the single phone string in a one-item list, or returns null when the string is
        /// null or empty; the number itself is not checked.
        /// </summary>
        protected List<Telefone> ValidarTelefones(string numeroTelefone)
        {
            List<Telefone> telefones = null;

            if (!string.IsNullOrEmpty(numeroTelefone))
            {
                telefones = new List<Telefone>
                {
                    new Telefone
                    {
                        Numero = numeroTelefone
                    }
                };
            }
            return telefones;
        }

        /// <summary>
        /// Returns null when the entity has no contacts.
        /// </summary>
        protected List<Contato> ObterEntidadeContatos(EntidadeApi entidade)
        {
            List<Contato> contatos = null;

            var entidadeContatos = _buscaEntidadeServico.BuscarTodasEntidadesContato(entidade.Codigo).ToList();

            if (entidadeContatos != null && entidadeContatos.Count > 0)
            {
                contatos = new List<Contato>();

                foreach (var entidadeContato in entidadeContatos)
                {
                    var entidadeContatoApi = new Contato
                    {
                        Nome = entidadeContato.Descricao,
                        Emails = ObterEmails(entidadeContato.Email),
                        Telefones = new List<Telefone>
                        {
                            new Telefone {Numero = entidadeContato.Telefone}
                        }
                    };

                    contatos.Add(entidadeContatoApi);
                }
            }
            return contatos;
        }

        /// <summary>
        /// Always builds a grant that releases the client to the given Mercos user.
        /// </summary>
        protected ClienteLiberacao PopularClienteLiberacao(long codigoEntidadeApi, int codigoUsuarioApi)
        {
            return new ClienteLiberacao
            {
                CodigoCliente = codigoEntidadeApi,
                CodigoUsuario = codigoUsuarioApi,
                Liberado = true,
                UltimaAlteracao = DateTime.Now
            };
        }

        protected ClienteSegmento PopularClienteSegmento(EntidadeGrupo grupoEntidade)
        {
            return new ClienteSegmento
            {
                Nome = grupoEntidade.Descricao,
                UltimaAlteracao = DateTime.Now,
                Excluido = !grupoEntidade.IntegracaoPedidoWeb,
            };
        }

        /// <summary>
        /// Uses a fixed reason text for every block coming from the ERP.
        /// </summary>
        protected ClienteMotivosBloqueio PopularMotivoBloqueio()
        {
            return new ClienteMotivosBloqueio
            {
                Motivo = "Cliente Bloqueado Empresarial",
            };
        }

        /// <summary>
        /// Returns null when no cached segment has this code.
        /// </summary>
        protected ClienteSegmento BuscarSegmentosVinculados(int segmentoId)
        {
            return _clienteSegmentos.FirstOrDefault(x => x.Codigo == segmentoId);
        }

        protected ClienteCondicoesPagamento PopularClienteCondicoesPagamento(long codigoCliente, IEnumerable<int> codigosPagamentoLiberado)
        {
            return new ClienteCondicoesPagamento
            {
                CodigoCliente = codigoCliente,
                CondicoesPagamentoLiberadas = codigosPagamentoLiberado
            };
        }

        /// <summary>
        /// Differs from PopularClienteTransportadorRequest in three ways: it sends the ERP code,
        /// never marks the carrier deleted, and replaces a null observation with an empty string.
        /// </summary>
        protected ClienteTransportador PopularClienteTransportador(EntidadeApi entidade)
        {
            return new ClienteTransportador
            {
                Codigo = entidade.Codigo,
                Nome = entidade.RazaoSocial,
                Cidade = entidade.Cidade,
                Estado = entidade.Estado,
                Excluido = false,
                InformacoesAdicionais = entidade.Observacao != null ? entidade.Observacao : string.Empty,
                Telefones = ValidarTelefones(entidade.Telefone),
                UltimaAlteracao = DateTime.Now
            };
        }
    }
}
