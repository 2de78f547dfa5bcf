/*
 * Holds foreign-trade details for a service document as JSON written with Newtonsoft.Json; each
 * Order value fixes where its key appears, from modoPrestacao first to numeroPostes last.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos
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
        /// Ignore drops this key when the value is null, whatever the serializer's own null
        /// setting; the non-nullable ints always appear, as 0 when unset.
        /// </summary>
        [JsonProperty("numeroDeclaracaoImp", Order = 8, NullValueHandling = NullValueHandling.Ignore)]
        public string NumeroDeclaracaoImportacao { get; set; }

        /// <summary>
        /// The JSON key is abbreviated while the property name is spelled out, so renaming the
        /// property leaves the payload unchanged.
        /// </summary>
        [JsonProperty("numeroRegistroExp", Order = 9, NullValueHandling = NullValueHandling.Ignore)]
        public string NumeroRegistroExportacao { get; set; }

        [JsonProperty("tipoMDIC", Order = 10)]
        public int TipoMdic { get; set; }

        [JsonProperty("categoriaServico", Order = 11)]
        public int CategoriaServico { get; set; }

        [JsonProperty("tipoObjeto", Order = 12)]
        public int TipoObjeto { get; set; }

        [JsonProperty("extensaoObjeto", Order = 13, NullValueHandling = NullValueHandling.Ignore)]
        public string ExtensaoObjeto { get; set; }

        /// <summary>
        /// Nullable so that, together with Ignore, the key can be left out entirely rather than
        /// sent as 0.
        /// </summary>
        [JsonProperty("numeroPostes", Order = 14, NullValueHandling = NullValueHandling.Ignore)]
        public int? NumeroPostes { get; set; }
    }
}
