namespace Mivorio.Empresarial.Entities.Relatorios
{
    /// <summary>
    /// The month's figures of the CDO stock report (rel_estoque_cdo), in the report's three blocks.
    /// </summary>
    public class DadosEstoqueCdo
    {
        public DadosEstoqueCdoBloco1 DadosBloco1 { get; set; }
        public DadosEstoqueCdoBloco2 DadosBloco2 { get; set; }
        public DadosEstoqueCdoBloco3 DadosBloco3 { get; set; }

        /// <summary>The stock balance after the month's adjustments, printed between blocks 2 and 3.</summary>
        public decimal SaldoEstoqueAjustado { get; set; }
    }

    /// <summary>Block 1: opening balance, the month's entries and imports, processed output, sales and returns, closing stock.</summary>
    public class DadosEstoqueCdoBloco1
    {
        public decimal SaldoAnterior { get; set; }
        public decimal SaldoEntradasMes { get; set; }
        public decimal SaldoEntradasImportados { get; set; }
        public decimal SaldoSaidasBeneficiado { get; set; }
        public decimal SaldoVendaCascaEstado { get; set; }
        public decimal SaldoVendaCascaInterestadual { get; set; }
        public decimal SaldoDevolucoesVendas { get; set; }
        public decimal SaldoEstoque { get; set; }
    }

    /// <summary>Block 2: opening balance, the month's entries, own transfers, other transfers, returned, closing stock.</summary>
    public class DadosEstoqueCdoBloco2
    {
        public decimal SaldoAnterior { get; set; }
        public decimal SaldoEntradasMes { get; set; }
        public decimal SaldoTransferidoProprio { get; set; }
        public decimal SaldoDiversosTransferencia { get; set; }
        public decimal SaldoDevolvido { get; set; }
        public decimal SaldoEstoque { get; set; }
    }

    /// <summary>Block 3: opening balance, production, in-state purchases, imports, in-state and interstate sales, sale returns, closing stock.</summary>
    public class DadosEstoqueCdoBloco3
    {
        public decimal SaldoAnterior { get; set; }
        public decimal SaldoProducao { get; set; }
        public decimal SaldoComprasEstado { get; set; }
        public decimal SaldoImportacoes { get; set; }
        public decimal SaldoVendasEstaduais { get; set; }
        public decimal SaldoVendasInterestaduais { get; set; }
        public decimal SaldoDevolucaoVenda { get; set; }
        public decimal SaldoEstoque { get; set; }
    }
}
