/*
 * Helpdesk person record used by ApiMovidesk both as the request body it sends and as the shape it
 * reads back; each JsonProperty gives the API field name.
 */
using Newtonsoft.Json;
using Mivorio.Movidesk.Entidades.Enumeradores;
using System;
using System.Collections.Generic;

namespace Mivorio.Movidesk.Entidades
{
    public class Pessoa
    {
        /// <summary>
        /// Left null on registration; the id returned by the API is what later calls put in the
        /// URL.
        /// </summary>
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("codeReferenceAdditional")]
        public string CodigoReferenciaAdicional { get; set; }

        /// <summary>
        /// A bool defaults to false, so registration sets it to true explicitly.
        /// </summary>
        [JsonProperty("isActive")]
        public bool Ativo { get; set; }

        /// <summary>
        /// Non-nullable enum: when the JSON lacks the field it stays 0, which is not a defined
        /// TipoPessoa member.
        /// </summary>
        [JsonProperty("personType")]
        public TipoPessoa TipoPessoa { get; set; }

        [JsonProperty("profileType")]
        public TipoPerfil TipoPerfil { get; set; }

        [JsonProperty("accessProfile")]
        public string PerfilAcesso { get; set; }

        [JsonProperty("businessName")]
        public string NomeFantasia { get; set; }

        [JsonProperty("corporateName")]
        public string RazaoSocial { get; set; }

        [JsonProperty("cpfCnpj")]
        public string CpfCnpj { get; set; }

        [JsonProperty("userName")]
        public string NomeUsuario { get; set; }

        [JsonProperty("password")]
        public string Senha { get; set; }

        [JsonProperty("role")]
        public string Cargo { get; set; }

        [JsonProperty("bossId")]
        public string IdSuperior { get; set; }

        [JsonProperty("bossName")]
        public string NomeSuperior { get; set; }

        [JsonProperty("classification")]
        public string Classificacao { get; set; }

        [JsonProperty("cultureId")]
        public string CodigoIdioma { get; set; }

        [JsonProperty("timeZoneId")]
        public string FusoHorario { get; set; }

        /// <summary>
        /// Nullable so that a missing or null date deserializes without error; DataAlteracao works
        /// the same way.
        /// </summary>
        [JsonProperty("createdDate")]
        public DateTime? DataCriacao { get; set; }

        [JsonProperty("createdBy")]
        public string CriadoPor { get; set; }

        [JsonProperty("changedDate")]
        public DateTime? DataAlteracao { get; set; }

        [JsonProperty("changedBy")]
        public string AlteradoPor { get; set; }

        [JsonProperty("observations")]
        public string Observacoes { get; set; }

        [JsonProperty("authenticateOn")]
        public string AutenticadoEm { get; set; }

        /// <summary>
        /// Registration sends exactly one entry, holding the organisation id from ApiMovidesk.
        /// </summary>
        [JsonProperty("relationships")]
        public List<Relacionamento> Relacionamentos { get; set; }

        /// <summary>
        /// AlterarPessoa replaces the whole list instead of editing entries.
        /// </summary>
        [JsonProperty("emails")]
        public List<Email> Emails { get; set; }
    }
}
