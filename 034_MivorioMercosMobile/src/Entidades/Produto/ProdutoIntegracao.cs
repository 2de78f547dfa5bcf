/*
 * Product as exchanged in JSON: name, code, prices, taxes, currency, unit, stock, color and size
 * grids, category, NCM code and dimensions. Some nullable values carry Ignore and drop out of the
 * written JSON when null. Commission and the weight and dimension values have no such rule, so
 * their nulls follow the serializer settings.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.MercosMobile.Entidades.Produto
{
    public class ProdutoIntegracao
    {
        [JsonProperty("nome")]
        public string Nome { get; set; }

        /// <summary>
        /// The base price is non-nullable, so it reads as 0 when absent, while the minimum price
        /// can stay null.
        /// </summary>
        [JsonProperty("preco_tabela")]
        public decimal PrecoTabela { get; set; }

        [JsonProperty("preco_minimo", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? PrecoMinimo { get; set; }

        [JsonProperty("codigo")]
        public string Codigo { get; set; }

        [JsonProperty("comissao")]
        public decimal? Comissao { get; set; }

        [JsonProperty("ipi", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? Ipi { get; set; }

        [JsonProperty("tipo_ipi")]
        public string TipoIpi { get; set; }

        [JsonProperty("st", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? SubstituicaoTributaria { get; set; }

        /// <summary>
        /// The currency is an int code whose meaning this type does not define.
        /// </summary>
        [JsonProperty("moeda")]
        public int Moeda { get; set; }

        [JsonProperty("unidade")]
        public string Unidade { get; set; }

        [JsonProperty("saldo_estoque", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? SaldoEstoque { get; set; }

        [JsonProperty("observacoes")]
        public string Observacoes { get; set; }

        /// <summary>
        /// The color and size grids are lists of text that are left out of the JSON when null.
        /// </summary>
        [JsonProperty("grade_cores", NullValueHandling = NullValueHandling.Ignore)]
        public List<string> GradeCores { get; set; }

        [JsonProperty("grade_tamanhos", NullValueHandling = NullValueHandling.Ignore)]
        public List<string> GradeTamanhos { get; set; }

        [JsonProperty("excluido")]
        public bool Excluido { get; set; }

        [JsonProperty("ativo")]
        public bool Ativo { get; set; }

        [JsonProperty("categoria_id", NullValueHandling = NullValueHandling.Ignore)]
        public int? Categoria { get; set; }

        [JsonProperty("codigo_ncm")]
        public string CodigoNcm { get; set; }

        [JsonProperty("multiplo", NullValueHandling = NullValueHandling.Ignore)]
        public decimal? Mutiplo { get; set; }

        [JsonProperty("peso_bruto")]
        public decimal? PesoBruto { get; set; }

        [JsonProperty("largura")]
        public decimal? Largura { get; set; }

        [JsonProperty("altura")]
        public decimal? Altura { get; set; }

        [JsonProperty("comprimento")]
        public decimal? Comprimento { get; set; }

        /// <summary>
        /// This flag sits next to the weight and dimensions; as a plain bool, it reads false when
        /// its key is absent.
        /// </summary>
        [JsonProperty("peso_dimensoes_unitario")]
        public bool PesoDimensoesUnitario { get; set; }
    }
}
