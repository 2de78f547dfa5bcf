/*
 * Extends the document-registration DTO with the attachment payloads, which DataAnnotations
 * validation requires but JSON serialization leaves out.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace VelmeZa.Dto.Edoc
{
    public class CadastrarDocumentoComAnexoDto : CadastrarDocumentoDto
    {
        /// <summary>
        /// Only the Required check rejects null; an empty collection passes it, and JsonIgnore
        /// keeps the raw bytes out of any serialized request body.
        /// </summary>
        [Required(ErrorMessage = "A coleção de arquivos não pode ser nula.")]
        [JsonIgnore]
        public IReadOnlyCollection<byte[]> Arquivos { get; set; }
    }
}
