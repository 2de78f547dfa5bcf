/*
 * Wraps a single InformacoesInutilizacao object, the data carried by a CTE inutilizar request.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Eventos
{
    public class CTEInutilizar
    {
        public InformacoesInutilizacao InformacoesInutilizacao { get; set; }
    }
}
