using Newtonsoft.Json;
using Mivorio.Empresarial.Servico.DocumentosEdoc;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>A document published on e-Doc: its category, title, remark and the attributes it is filtered by.</summary>
    public class Doc
    {
        [JsonProperty("categoria")]
        public string CodigoCategoria { get; set; }

        [JsonProperty("titulo")]
        public string Titulo { get; set; }

        [JsonProperty("observacao")]
        public string Observacao { get; set; }

        [JsonProperty("atributos")]
        public Atributos Atributo { get; set; } = new Atributos();

        /// <summary>The e-Doc customer the document belongs to (its id on e-Doc); none for the company's own reports.</summary>
        [JsonProperty("cliente", NullValueHandling = NullValueHandling.Ignore)]
        public string CodigoCliente { get; set; }

        /// <summary>The person the document is shared with; none for the company's own reports.</summary>
        [JsonProperty("usuario", NullValueHandling = NullValueHandling.Ignore)]
        public UsuarioEdoc Usuario { get; set; }
    }

    /// <summary>The attributes of an e-Doc document (dates as yyyy-MM-dd, as the screens write them).</summary>
    public class Atributos
    {
        [JsonProperty("dataCompetencia", NullValueHandling = NullValueHandling.Ignore)]
        public string DataCompetencia { get; set; }

        [JsonProperty("dataPublicacao", NullValueHandling = NullValueHandling.Ignore)]
        public string DataPublicacao { get; set; }

        [JsonProperty("dataVencimento", NullValueHandling = NullValueHandling.Ignore)]
        public string DataVencimento { get; set; }

        [JsonProperty("colaborador", NullValueHandling = NullValueHandling.Ignore)]
        public string Colaborador { get; set; }

        [JsonProperty("valor", NullValueHandling = NullValueHandling.Ignore)]
        public string Valor { get; set; }

        [JsonProperty("numeroDocumento", NullValueHandling = NullValueHandling.Ignore)]
        public string NumeroDocumento { get; set; }
    }
}
