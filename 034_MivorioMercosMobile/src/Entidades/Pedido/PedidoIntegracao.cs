/*
 * Mirrors an order as exchanged in JSON. The client's name, tax ids and address are copied flat
 * into the order rather than nested, followed by seller, carrier, payment, status and dates.
 * Nested collections hold emails, phones, commissions, items and extra fields, built from the
 * ComissaoVendedor, PedidoItemIntegracao and CampoExtra types. No property carries a null-handling
 * rule, so how nulls are written depends on the serializer settings the caller uses.
 */
using Newtonsoft.Json;
using Mivorio.MercosMobile.Entidades.Cliente;
using System;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    /// <summary>
    /// Entidade que deve ser usada para criar ou ler detalhes de Pedidos do Mercos
    /// </summary>
    public class PedidoIntegracao
    {
        #region Propriedades Get Set

        /// <summary>
        /// Ids here are int, while several other integration types use long, so a JSON number above
        /// Int32.MaxValue cannot be read into these.
        /// </summary>
        [JsonProperty(PropertyName = "id")]
        public int Codigo { get; set; }

        [JsonProperty(PropertyName = "cliente_id")]
        public int CodigoCliente { get; set; }

        [JsonProperty(PropertyName = "cliente_razao_social")]
        public string ClienteRazaoSocial { get; set; }

        [JsonProperty(PropertyName = "cliente_nome_fantasia")]
        public string ClienteNomeFantasia { get; set; }

        [JsonProperty(PropertyName = "cliente_cnpj")]
        public string ClienteCnpj { get; set; }

        [JsonProperty(PropertyName = "cliente_inscricao_estadual")]
        public string ClienteInscricaoEstadual { get; set; }

        [JsonProperty(PropertyName = "cliente_rua")]
        public string ClienteRua { get; set; }

        [JsonProperty(PropertyName = "cliente_numero")]
        public string ClienteNumero { get; set; }

        [JsonProperty(PropertyName = "cliente_complemento")]
        public string ClienteComplemento { get; set; }

        [JsonProperty(PropertyName = "cliente_cep")]
        public string ClienteCep { get; set; }

        [JsonProperty(PropertyName = "cliente_bairro")]
        public string ClienteBairro { get; set; }

        [JsonProperty(PropertyName = "cliente_cidade")]
        public string ClienteCidade { get; set; }

        [JsonProperty(PropertyName = "cliente_estado")]
        public string ClienteEstado { get; set; }

        [JsonProperty(PropertyName = "cliente_suframa")]
        public string ClienteSuframa { get; set; }

        /// <summary>
        /// The last-change time is kept as text, unlike DataCriacao, which is typed as a nullable
        /// DateTime.
        /// </summary>
        [JsonProperty(PropertyName = "ultima_alteracao")]
        public string UltimaAlteracao { get; set; }

        [JsonProperty(PropertyName = "representada_id")]
        public int CodigoRepresentada { get; set; }

        [JsonProperty(PropertyName = "representada_nome_fantasia")]
        public string RepresentadaNomeFantasia { get; set; }

        [JsonProperty(PropertyName = "representada_razao_social")]
        public string RepresentadaRazaoSocial { get; set; }

        [JsonProperty(PropertyName = "transportadora_id")]
        public int CodigoTransportador { get; set; }

        [JsonProperty(PropertyName = "transportadora_nome")]
        public string NomeTransportadora { get; set; }

        /// <summary>
        /// Holds the value of the creator key criador_id, while Comissoes lists sellers separately
        /// by vendedor_id.
        /// </summary>
        [JsonProperty(PropertyName = "criador_id")]
        public int CodigoVendedor { get; set; }

        [JsonProperty(PropertyName = "nome_contato")]
        public string ClienteNomeContato { get; set; }

        [JsonProperty(PropertyName = "status")]
        public string Status { get; set; }

        [JsonProperty(PropertyName = "numero")]
        public int Numero { get; set; }

        [JsonProperty(PropertyName = "rastreamento")]
        public string Rastreamento { get; set; }

        /// <summary>
        /// This is nullable, so an order without freight reads as null rather than zero, whereas
        /// ValorTotal falls back to 0 when its key is absent.
        /// </summary>
        [JsonProperty(PropertyName = "valor_frete")]
        public decimal? ValorFrete { get; set; }

        [JsonProperty(PropertyName = "total")]
        public decimal ValorTotal { get; set; }

        [JsonProperty(PropertyName = "condicao_pagamento")]
        public string CondicaoPagamento { get; set; }

        [JsonProperty(PropertyName = "condicao_pagamento_id")]
        public int CodigoCondicaoPagamento { get; set; }

        /// <summary>
        /// This is nullable, as are the custom status and B2B status below. The other numeric ids
        /// and StatusFaturamento default to 0 when their key is missing.
        /// </summary>
        [JsonProperty(PropertyName = "tipo_pedido_id")]
        public int? CodigoTipoPedido { get; set; }

        [JsonProperty(PropertyName = "forma_pagamento_id")]
        public int CodigoFormaPagamento { get; set; }

        /// <summary>
        /// This is non-nullable, so a missing key leaves DateTime.MinValue and a JSON null fails
        /// deserialization.
        /// </summary>
        [JsonProperty(PropertyName = "data_emissao")]
        public DateTime DataEmissao { get; set; }

        [JsonProperty(PropertyName = "observacoes")]
        public string Observacoes { get; set; }

        [JsonProperty(PropertyName = "status_faturamento")]
        public int StatusFaturamento { get; set; }

        [JsonProperty(PropertyName = "status_custom_id")]
        public int? CodigoStatusCustomizado { get; set; }

        [JsonProperty(PropertyName = "status_b2b")]
        public int? StatusB2b { get; set; }

        /// <summary>
        /// The delivery address is typed with EnderecoAdicional from the Cliente namespace.
        /// </summary>
        [JsonProperty(PropertyName = "endereco_entrega")]
        public EnderecoAdicional EnderecosAdicionais { get; set; }

        [JsonProperty(PropertyName = "data_criacao")]
        public DateTime? DataCriacao { get; set; }

        /// <summary>
        /// A lone JSON string under either client contact key, not wrapped in an array, fails to
        /// bind to these lists.
        /// </summary>
        [JsonProperty(PropertyName = "cliente_email")]
        public List<string> Emails { get; set; }

        [JsonProperty(PropertyName = "cliente_telefone")]
        public List<string> Telefones { get; set; }

        /// <summary>
        /// Like the other collections here, this has no initializer, so the list stays null when
        /// its key is absent and readers should check for null.
        /// </summary>
        [JsonProperty(PropertyName = "comissoes_vendedores")]
        public List<ComissaoVendedor> Comissoes { get; set; }

        [JsonProperty(PropertyName = "itens")]
        public List<PedidoItemIntegracao> Itens { get; set; }

        [JsonProperty(PropertyName = "extras")]
        public List<CampoExtra> CamposExtras { get; set; }
        #endregion Propriedades Get Set
    }
}
