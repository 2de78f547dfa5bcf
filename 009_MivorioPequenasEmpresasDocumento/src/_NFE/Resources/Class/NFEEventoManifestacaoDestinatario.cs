/*
 * Recipient-manifestation payload of an event, holding only a justification text.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class NFEEventoManifestacaoDestinatario
    {
        public string Justificativa { get; set; }
    }
}
