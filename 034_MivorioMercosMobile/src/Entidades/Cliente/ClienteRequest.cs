/*
 * Carries client registration data to and from the JSON keys named in each attribute. Fields with
 * DefaultValueHandling.Ignore are dropped when they hold their type's default, so an unset
 * reference is omitted and value types at 0 or false are omitted too. Fields without that setting
 * are written even when null under the default settings used by JsonConvert.SerializeObject.
 * Bloqueado and the block reason id are nullable with NullValueHandling.Ignore, so false and 0 can
 * be sent while an unset value stays out.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Cliente
{
    public class ClienteRequest
    {
        /// <summary>
        /// Id 0 is omitted, so a record without an id goes out with no id key.
        /// </summary>
        [JsonProperty("id", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public int Id { get; set; }

        [JsonProperty("razao_social")]
        public string RazaoSocial { get; set; }

        [JsonProperty("nome_fantasia")]
        public string NomeFantasia { get; set; }

        [JsonProperty("tipo")]
        public string Tipo { get; set; }

        [JsonProperty("cnpj")]
        public string Cnpj { get; set; }

        [JsonProperty("inscricao_estadual")]
        public string InscricaoEstadual { get; set; }

        [JsonProperty("suframa", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Suframa { get; set; }

        [JsonProperty("rua")]
        public string Rua { get; set; }

        [JsonProperty("numero")]
        public string Numero { get; set; }

        [JsonProperty("complemento", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Complemento { get; set; }

        [JsonProperty("bairro")]
        public string Bairro { get; set; }

        [JsonProperty("cep")]
        public string Cep { get; set; }

        [JsonProperty("cidade")]
        public string Cidade { get; set; }

        [JsonProperty("estado")]
        public string Estado { get; set; }

        [JsonProperty("observacao", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string Observacao { get; set; }

        /// <summary>
        /// A null list is omitted; an empty list is not the default and is written as [].
        /// </summary>
        [JsonProperty("emails", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<Email> Emails { get; set; }

        [JsonProperty("telefones", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<Telefone> Telefones { get; set; }

        [JsonProperty("contatos", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<Contato> Contatos { get; set; }

        [JsonProperty("enderecos_adicionais", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public List<EnderecoAdicional> EnderecosAdicionais { get; set; }

        [JsonProperty("nome_excecao_fiscal", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string NomeExcecaoFiscal { get; set; }

        [JsonProperty("segmento_id", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public string SegmentoId { get; set; }

        /// <summary>
        /// False is the default and is never written; only true reaches the JSON.
        /// </summary>
        [JsonProperty("excluido", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public bool Excluido { get; set; }

        /// <summary>
        /// Unlike Excluido, false is sent here once set, because only null is skipped.
        /// </summary>
        [JsonProperty("bloqueado", NullValueHandling = NullValueHandling.Ignore)]
        public bool? Bloqueado { get; set; }

        [JsonProperty("motivo_bloqueio_id", NullValueHandling = NullValueHandling.Ignore)]
        public int? CodigoMotivoBloqueio { get; set; }

        /// <summary>
        /// A value of 0 is dropped from the output for both credit limits, so a zero limit cannot
        /// be sent through these fields.
        /// </summary>
        [JsonProperty("limite_credito_disponivel", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public decimal LimiteDisponivel { get; set; }

        [JsonProperty("limite_credito_total", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public decimal LimiteTotal { get; set; }

        /// <summary>
        /// DateTime.MinValue, the default, is omitted from the JSON.
        /// </summary>
        [JsonProperty("ultima_alteracao", DefaultValueHandling = DefaultValueHandling.Ignore)]
        public DateTime UltimaAlteracao { get; set; }
    }
}
