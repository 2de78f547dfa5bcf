/*
 * Email send data, made of a resend flag and the list of recipients.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class EmailEnvioDTo 
    {
        public bool Reenvio { get; set; }
        public string [] Destinatarios { get; set; }
    }
}
