/*
 * Defines a JSON payload: CadastrarDocumentoDto holds a list of EmpresaDto entries, and each entry
 * lists users as UsuarioDto emails. JsonProperty attributes map each property to its wire name.
 * Required attributes supply the Portuguese messages reported by DataAnnotations validation. Both
 * optional dates pass through CustomDateTimeConverter.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using VelmeZa.Dto.Edoc;

namespace VelmeZa.Dto.Edoc
{
    public class CadastrarDocumentoDto
    {
        [Required(ErrorMessage = "O código do anexo é obrigatório.")]
        [JsonProperty("anexoId")]
        public string AnexoId { get; set; }

        [Required(ErrorMessage = "O assunto é obrigatório.")]
        [JsonProperty("assunto")]
        public string Assunto { get; set; }

        /// <summary>
        /// The property name differs from its JSON key: it serializes as subPastaId.
        /// </summary>
        [Required(ErrorMessage = "O código da subpasta é obrigatório.")]
        [JsonProperty("subPastaId")]
        public int CodigoPasta { get; set; }

        /// <summary>
        /// JsonIgnore keeps this value out of the serialized JSON, so it travels only on the
        /// object, though it is still subject to validation.
        /// </summary>
        [Required(ErrorMessage = "O código do usuário cliente é obrigatório.")]
        [JsonIgnore]
        public int CodigoUsuarioCliente { get; set; }

        /// <summary>
        /// Written with the yyyy-MM-dd format from CustomDateTimeConverter, so only the date part
        /// appears; when null, it stays null.
        /// </summary>
        [JsonProperty("dataCompetencia")]
        [JsonConverter(typeof(CustomDateTimeConverter))]
        public DateTime? DataCompetencia { get; set; }

        [JsonProperty("dataVencimento")]
        [JsonConverter(typeof(CustomDateTimeConverter))]
        public DateTime? DataVencimento { get; set; }

        /// <summary>
        /// Starts as an empty list, and an empty list still satisfies Required, because only a null
        /// list fails that check.
        /// </summary>
        [Required(ErrorMessage = "A lista de empresas é obrigatória.")]
        [JsonProperty("empresas")]
        public List<EmpresaDto> Empresas { get; set; } = new List<EmpresaDto>();

        [JsonProperty("observacao")]
        public string Observacao { get; set; }

        [JsonProperty("valor")]
        public decimal? Valor { get; set; }
    }

    public class EmpresaDto
    {
        [Required(ErrorMessage = "O código da empresa é obrigatório.")]
        [JsonProperty("empresaId")]
        public int EmpresaId { get; set; }

        [JsonProperty("usuarios")]
        public List<UsuarioDto> Usuarios { get; set; } = new List<UsuarioDto>();
    }

    public class UsuarioDto
    {
        [Required(ErrorMessage = "O email do usuário é obrigatório.")]
        [JsonProperty("email")]
        public string Email { get; set; }
    }

    /// <summary>
    /// Keeps IsoDateTimeConverter's behaviour but fixes the format to year, month and day, with no
    /// time part.
    /// </summary>
    internal class CustomDateTimeConverter : IsoDateTimeConverter
    {
        public CustomDateTimeConverter()
        {
            DateTimeFormat = "yyyy-MM-dd";
        }
    }
}
