/*
 * Point-of-interaction payment settings of an order: visibility, receipt printing, target device
 * serial numbers, display name, and a nested PagamentoPOIConfiguracao holding the payment type and
 * installments.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class PagamentoPOI
    {
        /// <summary>
        /// "visible" is sent as a string, not as a JSON boolean.
        /// </summary>
        [JsonProperty("visible")]
        public string Visivel { get; set; }

        [JsonProperty("print_order_receipt")]
        public bool ImprimirPedidoRecibo { get; set; }

        /// <summary>
        /// A null array serializes as JSON null and an empty array as [].
        /// </summary>
        [JsonProperty("devices_serial_number")]
        public string[] NumeroSerialDispositivo { get; set; }

        [JsonProperty("payment_setup")]
        public PagamentoPOIConfiguracao POIConfiguracao { get; set; }

        [JsonProperty("display_name")]
        public string NomeExibicao { get; set; }
    }

    public class PagamentoPOIConfiguracao
    {
        [JsonProperty("type")]
        public string Tipo { get; set; }

        [JsonProperty("installments")]
        public int QuantidadeParcelas { get; set; }

        [JsonProperty("installment_type")]
        public string TipoParcelamento { get; set; }
    }
}
