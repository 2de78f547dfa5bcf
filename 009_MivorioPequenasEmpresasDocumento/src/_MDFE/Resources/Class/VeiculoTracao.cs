/*
 * Extends VeiculoBase with a TipoRodado and a Condutor list that the constructor creates empty;
 * ModalRodoviario.VeiculoTracao holds one instance, null until assigned.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class VeiculoTracao : VeiculoBase
    {
        public VeiculoTracao() { Condutor = new List<Condutor>(); }
        public List<Condutor> Condutor { get; set; }
        public TipoRodado Rodado { get; set; }
    }
}
