/*
 * Multimodal event data, kept as two strings: registration information and an access key.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    public class EventoMultimodal
    {
        public string InformacoesRegistro { get; set; }
        public string ChavedeAcesso { get; set; }
    }
}
