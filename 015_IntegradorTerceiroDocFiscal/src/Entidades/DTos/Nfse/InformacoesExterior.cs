/*
 * Foreign-trade data for the NFS-e, with keys written in the order of their Order values, 1 to 14.
 * The plain int and decimal fields are always present and default to 0. The declaration and
 * registration numbers and the nullable category, object type, extension and pole count are left
 * out when null, so optional details disappear from the JSON instead of showing as null or 0.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class InformacoesExterior
    {
        [JsonProperty("modoPrestacao", Order = 1)]
        public int ModoPrestacao { get; set; }

        [JsonProperty("vinculoPrestacao", Order = 2)]
        public int VinculoPrestacao { get; set; }

        [JsonProperty("tipoMoeda", Order = 3)]
        public string TipoMoeda { get; set; }

        [JsonProperty("valorServicos", Order = 4)]
        public decimal ValorServicos { get; set; }

        [JsonProperty("tipoFomentoPrestador", Order = 5)]
        public string TipoFomentoPrestador { get; set; }

        [JsonProperty("tipoFomentoTomador", Order = 6)]
        public string TipoFomentoTomador { get; set; }

        [JsonProperty("tipoMovimentacaoBens", Order = 7)]
        public int TipoMovimentacaoBens { get; set; }

        /// <summary>
        /// These property names are longer than their keys: NumeroDeclaracaoImportacao maps to
        /// numeroDeclaracaoImp, and NumeroRegistroExportacao maps to numeroRegistroExp.
        /// </summary>
        [JsonProperty("numeroDeclaracaoImp", Order = 8, NullValueHandling = NullValueHandling.Ignore)]
        public string NumeroDeclaracaoImportacao { get; set; }
        
        [JsonProperty("numeroRegistroExp", Order = 9, NullValueHandling = NullValueHandling.Ignore)]
        public string NumeroRegistroExportacao { get; set; }        

        /// <summary>
        /// This value is not nullable, so tipoMDIC is sent as 0 when never set.
        /// </summary>
        [JsonProperty("tipoMDIC", Order = 10)]
        public int TipoMdic { get; set; }
        
        [JsonProperty("categoriaServico", Order = 11, NullValueHandling = NullValueHandling.Ignore)]
        public int? CategoriaServico { get; set; }        

        [JsonProperty("tipoObjeto", Order = 12, NullValueHandling = NullValueHandling.Ignore)]
        public int? TipoObjeto { get; set; }
        
        [JsonProperty("extensaoObjeto", Order = 13, NullValueHandling = NullValueHandling.Ignore)]
        public string ExtensaoObjeto { get; set; }        

        [JsonProperty("numeroPostes", Order = 14, NullValueHandling = NullValueHandling.Ignore)]
        public int? NumeroPostes { get; set; }
    }
}
