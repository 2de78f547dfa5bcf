using Mivorio.Empresarial.Negocios.Contabilidade.Enum;

namespace Mivorio.Empresarial.Negocios.Contabilidade.Dtos
{
    /// <summary>The document (and instalment or item) whose cost split the split screen suggests a line for.</summary>
    public class ObterValoresSugeridosDesdobramentoCustoEnvioDto
    {
        public long CodigoLancamento { get; set; }
        public int NumeroParcela { get; set; }
        public int CodigoItemParcela { get; set; }
        public int CodigoItemNotaFiscal { get; set; }
        public decimal ValorTotalDesdobramento { get; set; }
        public OrigemCustosDesdobramentosEnum Origem { get; set; }
    }

    /// <summary>The percentage and value suggested for a new split line.</summary>
    public class ObterValoresSugeridosDesdobramentoCustoRetornoDto
    {
        public decimal PercentualSugerido { get; set; }
        public decimal ValorCustoSugerido { get; set; }
    }
}
