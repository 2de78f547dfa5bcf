using System.Collections.Generic;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.Dominio.ObjetosDeValor
{
    /// <summary>
    /// A document category of e-Doc (IntegracaoEDoc.BuscarCategorias: api/v1/{chave}/categorias): a group
    /// with its subcategories, each with its code and the attributes a document of it is filtered by.
    /// </summary>
    public class Categoria
    {
        [JsonProperty("codigo")]
        public string Codigo { get; set; }

        [JsonProperty("descricao")]
        public string Descricao { get; set; }

        /// <summary>The names of the attributes (filters) the category's documents have.</summary>
        [JsonProperty("atributos")]
        public List<string> Atributos { get; set; } = new List<string>();

        [JsonProperty("categorias")]
        public List<Categoria> Categorias { get; set; } = new List<Categoria>();
    }
}
