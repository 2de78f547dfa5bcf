/*
 * One correction entry, naming the group and the field being changed, with the altered value, all
 * as strings.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    public class EventoCartaCorrecao
    {
        public string GrupoAlterado { get; set; }
        public string CampoAlterado { get; set; }
        public string ValorAlterado { get; set; }
    }
}
