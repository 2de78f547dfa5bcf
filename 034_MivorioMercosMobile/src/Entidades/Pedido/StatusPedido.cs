using Newtonsoft.Json;

namespace Mivorio.MercosMobile.Entidades.Pedido
{
    /// <summary>
    /// Entidade utilizada para criar /  alterar status do Pedido do Mercos
    /// </summary>
    public class StatusPedido
    {
        /// <summary>
        /// Always written, as 0 when unset.
        /// </summary>
        [JsonProperty(PropertyName = "id")]
        public int Id { get; set; }

        /// <summary>
        /// A string, so the date is neither parsed nor reformatted.
        /// </summary>
        [JsonProperty(PropertyName = "ultima_alteracao")]
        public string DataUltimaAlteracao { get; set; }

        [JsonProperty(PropertyName = "nome")]
        public string Nome { get; set; }

        /// <summary>
        /// Always written, so an unset flag goes out as false.
        /// </summary>
        [JsonProperty(PropertyName = "excluido")]
        public bool Excluido { get; set; }
    }
}
