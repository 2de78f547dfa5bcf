/*
 * Correction-letter payload of an event: a single free-text correction string.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    public class NFEEventoCartaCorrecao
    {
        public string Correcao { get; set; }
    }
}
