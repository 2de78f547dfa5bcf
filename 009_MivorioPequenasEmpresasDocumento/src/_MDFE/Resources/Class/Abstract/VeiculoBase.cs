/*
 * Abstract base that holds a manifesto vehicle's identifying data, weight and capacity figures,
 * owner and body type as plain settable properties, with no checks on any value.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Abstract
{
    /// <summary>
    /// Implementação abstrata de um veiculo utilizado no Manifesto
    /// </summary>
    public abstract class VeiculoBase
    {
        public int CodigoInterno { get; set; }
        public string Placa { get; set; }
        public string Renavam { get; set; }
        public double Tara { get; set; }
        public double CapacidadeKG { get; set; }
        public double CapacidadeM3 { get; set; }
        /// <summary>
        /// No constructor creates the owner, so it stays null until assigned.
        /// </summary>
        public VeiculoProprietario Proprietario { get; set; }
        public TipoCarroceria Carroceria { get; set; }
        public string UF { get; set; }
    }
}
