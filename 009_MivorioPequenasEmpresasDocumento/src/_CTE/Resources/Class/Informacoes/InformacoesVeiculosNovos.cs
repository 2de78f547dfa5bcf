namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// One new vehicle carried as cargo, with its unit value and unit freight.
    /// </summary>
    public class InformacoesVeiculosNovos
    {
        /// <summary>
        /// Chassi do veículo.
        /// </summary>
        public string Chassi { get; set; }

        /// <summary>
        /// Código da Cor.
        /// </summary>
        public string CodigoCorVeiculo { get; set; }

        /// <summary>
        /// Descrição da Cor.
        /// </summary>
        public string DescricaoCorVeiculo { get; set; }

        /// <summary>
        /// Código da Marca do Modelo.
        /// </summary>
        public string CodigoMarcaVeiculo { get; set; }

        /// <summary>
        /// Valor Unitário do Veículo.
        /// </summary>
        public decimal ValorUnitarioVeiculo { get; set; }

        /// <summary>
        /// Valor Unitário Frete.
        /// </summary>
        public decimal ValorUnitarioFrete { get; set; }

        /// <summary>
        /// Both values start at zero and the text fields start as null.
        /// </summary>
        public InformacoesVeiculosNovos()
        {

        }

    }
}
