/*
 * Extends VeiculoBase; ModalRodoviario keeps a list of these alongside its single VeiculoTracao.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class VeiculoReboque : VeiculoBase
    {
        TipoProprietario ProprietarioTipo { get; set; }
    }
}
