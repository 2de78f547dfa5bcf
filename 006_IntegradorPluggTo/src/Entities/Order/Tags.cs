/*
 * Json.NET model that maps snake_case flag fields about an order's invoice, payment form, tracking
 * and label onto string properties.
 */
using Newtonsoft.Json;

namespace IntegradorPluggTo.Entities.Order
{
    public sealed class Tags
    {
        /// <summary>
        /// Each flag is read as a string, not a bool, so the JSON text is kept as it is; a field
        /// missing from the JSON leaves its property null.
        /// </summary>
        [JsonProperty("has_invoice_key")]
        public string HasInvoiceKey { get; set; }

        [JsonProperty("has_invoice_number")]
        public string HasInvoiceNumber { get; set; }

        [JsonProperty("has_invoice_xml")]
        public string HasInvoiceXml { get; set; }

        [JsonProperty("has_invoice_pdf")]
        public string HasInvoicePdf { get; set; }

        [JsonProperty("has_invoice_label")]
        public string HasInvoiceLabel { get; set; }

        [JsonProperty("has_payment_form")]
        public string HasPaymentForm { get; set; }

        [JsonProperty("has_track")]
        public string HasTrack { get; set; }

        [JsonProperty("has_track_url")]
        public string HasTrackUrl { get; set; }

        [JsonProperty("has_label")]
        public string HasLabel { get; set; }
    }
}
