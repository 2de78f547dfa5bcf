/*
 * One entry of InformacoesModalRodoviario.Veiculos, combining identification strings, whole-number
 * weights, several enum classifications and a nested InformacoesProprietario.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros
{
    /// <summary>
	/// #843
	/// </summary>
    public class Veiculos
    {
        public int CodigoInterno { get; set; }
        public string RENAVAM { get; set; }
        public string Placa { get; set; }
        /// <summary>
        /// Tara and both capacities are int, so fractional kilograms or cubic metres cannot be held
        /// and need rounding first.
        /// </summary>
        public int Tara { get; set; }
        public int CapacidadeKG { get; set; }
        public int CapacidadeM3 { get; set; }
        public TipoPropriedade TipoPropriedade { get; set; }
        public TipoVeiculo TipoVeiculo { get; set; }
        public TipoRodado TipoRodado { get; set; }
        public TipoCarroceria TipoCarroceria { get; set; }
        public Mivorio.PequenasEmpresas.Utils.Resources.Enums.UnidadeFederativa UF { get; set; }
        /// <summary>
        /// Null unless assigned; the owner brings its own RNTRC and municipality.
        /// </summary>
        public InformacoesProprietario Proprietario { get; set; }
    }

}
