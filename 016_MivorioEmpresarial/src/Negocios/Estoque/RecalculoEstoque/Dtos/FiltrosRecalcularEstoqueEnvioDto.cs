using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Dtos
{
    /// <summary>What a stock recalculation covers: the products and branches affected, from the date the postings changed.</summary>
    public class FiltrosRecalcularEstoqueEnvioDto
    {
        public List<int> ListaCodigoProduto { get; set; } = new List<int>();
        public List<int> ListaCodigoFilial { get; set; } = new List<int>();
        public DateTime? DataInicio { get; set; }
    }
}
