/*
 * Order metadata with camelCase JSON keys, unlike the snake_case of the other order classes;
 * terminals travel as one string and installments as a long count.
 */
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido
{
    public class Metadados
    {
        [JsonProperty("terminals")]
        public string Terminais { get; set; }

        [JsonProperty("printOrderReceipt")]
        public bool ImpressaoReciboPedido { get; set; }

        [JsonProperty("orderDisplayName")]
        public string NomeExibicaoPedido { get; set; }

        [JsonProperty("transactionType")]
        public string TransactionType { get; set; }

        [JsonProperty("installmentType")]
        public string TipoParcela { get; set; }

        [JsonProperty("installments")]
        public long Parcelas { get; set; }
    }
}
