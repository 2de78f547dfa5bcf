using System;
using System.Globalization;
using System.Linq;
using Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Dtos;

namespace Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Builders
{
    /// <summary>
    /// Builds the filters of a stock recalculation from the screens' texts: code lists separated by ";" (as the
    /// screens write them, non-numeric parts left out) and the start date as the screen shows it.
    /// </summary>
    public class FiltrosRecalcularEstoqueEnvioDtoBuilder
    {
        private readonly FiltrosRecalcularEstoqueEnvioDto _filtros;

        /// <summary>Starts from the given filters, or from empty ones when none is given.</summary>
        public FiltrosRecalcularEstoqueEnvioDtoBuilder(FiltrosRecalcularEstoqueEnvioDto filtros)
        {
            _filtros = filtros ?? new FiltrosRecalcularEstoqueEnvioDto();
        }

        public FiltrosRecalcularEstoqueEnvioDtoBuilder SetListaCodigoProduto(string codigos)
        {
            _filtros.ListaCodigoProduto = Codigos(codigos);
            return this;
        }

        public FiltrosRecalcularEstoqueEnvioDtoBuilder SetListaCodigoFilial(string codigos)
        {
            _filtros.ListaCodigoFilial = Codigos(codigos);
            return this;
        }

        public FiltrosRecalcularEstoqueEnvioDtoBuilder SetDataInicio(string data)
        {
            _filtros.DataInicio = DateTime.TryParse(data, CultureInfo.CurrentCulture, DateTimeStyles.None, out var inicio) ? inicio.Date : (DateTime?)null;
            return this;
        }

        public FiltrosRecalcularEstoqueEnvioDto Build()
        {
            return _filtros;
        }

        private static System.Collections.Generic.List<int> Codigos(string codigos)
        {
            return (codigos ?? "").Split(';').Select(c => c.Trim()).Where(c => int.TryParse(c, out _)).Select(int.Parse).Distinct().ToList();
        }
    }
}
