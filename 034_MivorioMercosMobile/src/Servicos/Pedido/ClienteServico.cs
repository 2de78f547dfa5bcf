/*
 * Makes sure the customer on an incoming Mercos order exists as a local entity before the order is
 * used. BaixarClienteMercos looks the customer up by CPF/CNPJ. It creates the entity, and its
 * chart of accounts, only when the order carries a CNPJ and company name, the Mercos customer code
 * is not yet linked, and no entity has that document. It then updates or inserts the order's
 * delivery address for that entity and writes a row linking the Mercos customer code to the
 * entity. The private helpers resolve the city by name, with the filial's city as fallback, and
 * the seller through the mobile user tables. They also split phone numbers into area code and
 * number and split street numbers into digits and letters.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.BD;
using Mivorio.Empresarial.BD.Tabelas;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;
using Mivorio.Empresarial.Negocios.Cadastros;
using Mivorio.Empresarial.Negocios.Contabilidade;
using Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa;
using Mivorio.Empresarial.Utilitarios;
using Mivorio.MercosMobile.Entidades.Cliente;
using Mivorio.MercosMobile.Entidades.Configuracao;
using Mivorio.MercosMobile.Entidades.Pedido;
using Mivorio.MercosMobile.Requisicoes;
using Mivorio.MercosMobile.Requisicoes.Enumeradores;
using Mivorio.MercosMobile.Requisicoes.Exeption;
using System;
using System.Linq;
using RestSharp;
using Mivorio.Empresarial.BD.Tabelas.Faturamento;

namespace Mivorio.MercosMobile.Servicos.Pedido
{
    public class ClienteServico
    {
        private readonly Configuracao _configuracao;
        private readonly BuscaEntidadeServico _buscaEntidadeServico;
        private readonly BuscaContabilizacaoServico _contabilizacaoServico;
        private readonly BuscarUsuarioServico _buscarUsuarioServico;

        public ClienteServico(Configuracao configuracao, BancoContexto contexto)
        {
            _configuracao = configuracao;
            _buscaEntidadeServico = new BuscaEntidadeServico(contexto);
            _contabilizacaoServico = new BuscaContabilizacaoServico(configuracao.CodigoUsuario, configuracao.CodigoFilial, configuracao.CodigoEmpresa);
            _buscarUsuarioServico = new BuscarUsuarioServico(contexto);
        }

        public void BaixarClienteMercos(PedidoIntegracao pedido)
        {
            // These are entities already linked to Mercos for this filial and company. They are
            // used only to check whether the order's customer code is already among them.
            var buscarEntidades = _buscaEntidadeServico.BuscarEntidadesIntegradasApiMercos(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa).OrderBy(x => x.CodigoEntidadeApi).ToList();

            if (!string.IsNullOrEmpty(pedido.ClienteCnpj) && !string.IsNullOrEmpty(pedido.ClienteRazaoSocial) && !buscarEntidades.Where(x => x.CodigoEntidadeApi == pedido.CodigoCliente).Any())
            {
                // An existing entity with the same CPF/CNPJ is reused as it is. Only a missing one
                // is inserted, and the new key is assigned before the chart of accounts is
                // generated from it.
                var buscarEntidade = _buscaEntidadeServico.BuscarEntidadePorCpfCnpj(pedido.ClienteCnpj);

                if (buscarEntidade == null)
                {
                    var entidadeInserir = PopularEntidade(pedido);
                    entidadeInserir.Codigo = Convert.ToInt32(_buscaEntidadeServico.InserirEntidade(entidadeInserir));
                    _contabilizacaoServico.GerarPlanoContasAutomaticamente(entidadeInserir);
                }
            }

            // This re-queries by document so that a just-created entity is found. If none exists,
            // for example because the customer code was already linked under a different CNPJ, the
            // order is rejected with an exception.
            var buscarEntidadeAposCriar = _buscaEntidadeServico.BuscarEntidadePorCpfCnpj(pedido.ClienteCnpj);
            var enderecoEntrega = new EnderecoEntrega();
            if (buscarEntidadeAposCriar != null)
                enderecoEntrega = PopularEnderecoEntrega(pedido, buscarEntidadeAposCriar.Codigo);
            else
                throw new Exception($"O Cliente mercos codigo: {pedido.CodigoCliente} está com um CNPJ divergente do cadastrado no empresarial!");

            // An address is written only when it has a CEP and a resolved city. The empty address
            // that PopularEnderecoEntrega returns when all additional-address fields are null
            // fails this test, so nothing is saved for it.
            if (!string.IsNullOrEmpty(enderecoEntrega.Cep) && enderecoEntrega.CodigoCidade > 0)
            {
                if (EnderecoEntregaExistente(enderecoEntrega))
                {
                    _buscaEntidadeServico.AtualizaEnderecoEntrega(enderecoEntrega);
                }
                else
                {
                    _buscaEntidadeServico.InserirEnderecoEntrega(enderecoEntrega);
                }
            }
            // The link row is written after the entity and address steps.
            // PopularEntidadeIntegracaoApi looks the entity up again by CPF/CNPJ to get its key.
            _buscaEntidadeServico.InserirEntidadeIntegracaoApi(PopularEntidadeIntegracaoApi(pedido.CodigoCliente, pedido.ClienteCnpj));
        }

        /// <summary>
        /// Resolves a city code by its name with accents removed. An empty name, or a name with no
        /// match, falls back to the city of the configured filial's own entity, so the result is
        /// always a code from the city table.
        /// </summary>
        private int ValidarCidade(string nomeCidade)
        {
            nomeCidade = UtilitarioTexto.RemoverAcentos(nomeCidade);
            if (string.IsNullOrEmpty(nomeCidade))
                return BuscarCidadeEntidadeFilial().Codigo;

            var buscarCidade = _buscaEntidadeServico.BuscarCidadeEntidadeNome(nomeCidade);
            if (buscarCidade == null)
                return BuscarCidadeEntidadeFilial().Codigo;

            return buscarCidade.Codigo;
        }

        /// <summary>
        /// Strips the usual phone separators. For example, "(11) 9876-5432" becomes "1198765432".
        /// PopularEntidade then takes "11" as the area code and "98765432" as the number.
        /// </summary>
        private string RemoverCaracteresTelefone(string campo)
        {
            return campo
                .Replace("(", "")
                .Replace(")", "")
                .Replace("/", "")
                .Replace("-", "")
                .Replace(" ", "");
        }

        private Cidade BuscarCidadeEntidadeFilial()
        {
            var buscarEntidadeFilial = _buscaEntidadeServico.BuscarEntidadeFilial(_configuracao.CodigoFilial, _configuracao.CodigoEmpresa);

            return _buscaEntidadeServico.BuscarCidadeEntidade(buscarEntidadeFilial.CodigoCidade);
        }

        /// <summary>
        /// Builds a new customer entity from the order. A missing trade name falls back to the
        /// company name, and a missing street to "Não Informado.". Only the first e-mail and the
        /// first phone are used, and a phone shorter than two digits leaves both the area code and
        /// the number null.
        /// </summary>
        private Entidade PopularEntidade(PedidoIntegracao pedido)
        {
            return new Entidade
            {
                CodigoCidade = ValidarCidade(pedido.ClienteCidade),
                Bairro = pedido.ClienteBairro,
                Nome = pedido.ClienteRazaoSocial,
                CodigoVendedor = ValidarVendedor(pedido.CodigoVendedor),
                Cliente = true,
                Ativo = true,
                NomeFantasia = string.IsNullOrEmpty(pedido.ClienteNomeFantasia) ? pedido.ClienteRazaoSocial : pedido.ClienteNomeFantasia,
                Endereco = string.IsNullOrEmpty(pedido.ClienteRua) ? "Não Informado." : pedido.ClienteRua,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoUsuario = _configuracao.CodigoUsuario,
                CodigoUsuarioAtualizou = _configuracao.CodigoUsuario,
                DataAtualizacao = DateTime.Now,
                DataCadastro = DateTime.Now,
                CEP = pedido.ClienteCep,
                NumeroCPFCNPJ =
                    UtilitarioTexto.RemoverFormatacaoCnpjCpf(pedido.ClienteCnpj).Length > 11 ?
                    UtilitarioTexto.FormatarCnpj(UtilitarioTexto.RemoverFormatacaoCnpjCpf(pedido.ClienteCnpj)) :
                    UtilitarioTexto.FormatarCpf(UtilitarioTexto.RemoverFormatacaoCnpjCpf(pedido.ClienteCnpj)),
                NumeroCPFCNPJSemFormatacao = UtilitarioTexto.RemoverFormatacaoCnpjCpf(pedido.ClienteCnpj),
                Email = pedido.Emails.FirstOrDefault(),
                NumeroEndereco = !string.IsNullOrWhiteSpace(pedido.ClienteNumero) && pedido.ClienteNumero.All(char.IsDigit) ? Convert.ToInt32(pedido.ClienteNumero) : 0,
                DescricaoComplemento = pedido.ClienteComplemento,
                InscricaoEstadual = pedido.ClienteInscricaoEstadual,
                BoolPermiteGerarRemessa = true,
                NumeroDdd = pedido.Telefones.Count > 0 && RemoverCaracteresTelefone(pedido.Telefones.First()).Length >= 2 ? RemoverCaracteresTelefone(pedido.Telefones.First()).Substring(0, 2) : null,
                Telefone = pedido.Telefones.Count > 0 && RemoverCaracteresTelefone(pedido.Telefones.First()).Length >= 2 ? RemoverCaracteresTelefone(pedido.Telefones.First()).Substring(2) : null,
            };
        }

        /// <summary>
        /// Maps a Mercos seller code to a local entity code. It first looks for a mobile user with
        /// that Mercos code and follows it to the user's entity. Only when no such user exists does
        /// it fall back to BuscarUsuarioIdMobile. A result of 0 or less becomes null, which leaves
        /// the entity without a seller.
        /// </summary>
        private int? ValidarVendedor(int codigoVendedorMercos)
        {
            int codigoVendedor = 0;
            var usuarioIdMobile = _buscarUsuarioServico.ObterUsuarioMobileCodigoMercos(_configuracao.CodigoEmpresa, _configuracao.CodigoFilial, codigoVendedorMercos);
            if (usuarioIdMobile != null)
            {
                codigoVendedor = _buscarUsuarioServico.BuscarUsuarioId(Convert.ToInt32(usuarioIdMobile?.CodigoEntidade ?? 0))?.CodigoEntidade ?? 0;
            }
            else
            {
                var codigoManual
                    = _buscarUsuarioServico.BuscarUsuarioIdMobile(codigoVendedorMercos);
                if (codigoManual != null)
                {
                    codigoVendedor = Convert.ToInt32(codigoManual.CodigoEntidade);
                }

            }

            return codigoVendedor <= 0 ? null : (int?)codigoVendedor;
        }

        private EnderecoEntrega PopularEnderecoEntrega(PedidoIntegracao pedido, int codigoEntidade)
        {
            EnderecoEntrega enderecoEntrega = new EnderecoEntrega();
            // Uses reflection to check whether every public property of the additional address is
            // null. If so, the address is treated as absent and an empty one is returned.
            if (pedido.EnderecosAdicionais.GetType().GetProperties().All(prop => prop.GetValue(pedido.EnderecosAdicionais) == null))
            {
                return enderecoEntrega;
            }

            var buscarEnderecosEntrega = _buscaEntidadeServico.BuscarTodosEnderecoEntregasEntidade(codigoEntidade);
            var buscarCidade = _buscaEntidadeServico.BuscarCidadeEntidadeNome(UtilitarioTexto.RemoverAcentos(pedido.EnderecosAdicionais.Cidade));

            enderecoEntrega.CodigoEntidade = codigoEntidade;
            enderecoEntrega.Bairro = pedido.EnderecosAdicionais.Bairro != null ? pedido.EnderecosAdicionais.Bairro.ToUpper() : string.Empty;
            enderecoEntrega.Cep = pedido.EnderecosAdicionais.Cep ?? string.Empty;
            enderecoEntrega.Endereco = pedido.EnderecosAdicionais.Endereco != null ? pedido.EnderecosAdicionais.Endereco.ToUpper() : string.Empty;
            enderecoEntrega.Complemento = pedido.EnderecosAdicionais.Complemento != null ? pedido.EnderecosAdicionais.Complemento.ToUpper() : string.Empty;
            enderecoEntrega.CodigoCidade = buscarCidade != null ? buscarCidade.Codigo : 0;
            enderecoEntrega.NumeroEntrega = pedido.EnderecosAdicionais.Numero != null ? ObterNumeroEndereco(pedido.EnderecosAdicionais.Numero) : 0;
            enderecoEntrega.Letra = pedido.EnderecosAdicionais.Numero != null ? ObterLetraEndereco(pedido.EnderecosAdicionais.Numero) : string.Empty;
            enderecoEntrega.DataCadastro = DateTime.Now;
            enderecoEntrega.DataAtualizacao = DateTime.Now;
            enderecoEntrega.CodigoUsuario = _configuracao.CodigoUsuario;
            enderecoEntrega.CodigoUsuarioAtualizou = _configuracao.CodigoUsuario;
            // The new item number is one above the highest existing item for the entity. For
            // example, items 1 and 3 give 4, and an empty list gives 0 + 1 = 1.
            enderecoEntrega.CodigoItem = buscarEnderecosEntrega != null ? buscarEnderecosEntrega.Select(x => x.CodigoItem).OrderByDescending(x => x).FirstOrDefault() + 1 : 1;
            return enderecoEntrega;
        }

        private EntidadeIntegracaoApi PopularEntidadeIntegracaoApi(long codigoEntidadeMercos, string cpfCnpj)
        {
            return new EntidadeIntegracaoApi
            {
                CodigoEmpresa = _configuracao.CodigoEmpresa,
                CodigoFilial = _configuracao.CodigoFilial,
                CodigoEntidade = _buscaEntidadeServico.BuscarEntidadePorCpfCnpj(cpfCnpj).Codigo,
                CodigoEntidadeApi = codigoEntidadeMercos,
                Excluido = false,
                DataIntegracao = DateTime.Now
            };
        }

        /// <summary>
        /// An address counts as existing when an address of the same entity has the same number,
        /// the same CEP and the same number-plus-letter text. For example, "12B" and "12" are
        /// different addresses.
        /// </summary>
        private bool EnderecoEntregaExistente(EnderecoEntrega enderecoEntrega)
        {
            return _buscaEntidadeServico.BuscarTodosEnderecoEntregasEntidade(enderecoEntrega.CodigoEntidade)
                .Where(x => x.NumeroEntrega == enderecoEntrega.NumeroEntrega &&
                            x.Cep == enderecoEntrega.Cep &&
                            $"{x.NumeroEntrega}{x.Letra}" == $"{enderecoEntrega.NumeroEntrega}{enderecoEntrega.Letra}").Any();
        }

        /// <summary>
        /// Concatenates every digit in the text and ignores all other characters. For example,
        /// "12-B" gives 12, "Km 3, 45" gives 345, and text with no digits gives 0.
        /// </summary>
        private static int ObterNumeroEndereco(string numeroEndereco)
        {
            string numero = string.Empty;
            if (!string.IsNullOrEmpty(numeroEndereco))
                foreach (var caractere in numeroEndereco)
                {
                    if (char.IsDigit(caractere))
                        numero += caractere;
                }

            return string.IsNullOrEmpty(numero) ? 0 : int.Parse(numero);
        }

        /// <summary>
        /// Concatenates every letter and upper-cases the result. For example, "12b" gives "B", and
        /// an empty or null input gives "".
        /// </summary>
        private static string ObterLetraEndereco(string numeroEndereco)
        {
            string letra = string.Empty;
            if (!string.IsNullOrEmpty(numeroEndereco))
                foreach (var caractere in numeroEndereco)
                {
                    if (char.IsLetter(caractere))
                        letra += caractere;
                }

            return letra.ToUpper();
        }
    }
}
