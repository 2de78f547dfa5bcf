using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Integracoes.Duimp
{
    /// <summary>
    /// A DUIMP found on the portal and shown on the DUIMP selection screen (one grid row), with the
    /// additions built from its items; the rows marked Importar are handed to the import screen.
    /// </summary>
    public class DeclaracaoUnicaImportacao
    {
        public bool Importar { get; set; }
        /// <summary>The DUIMP is already recorded as an import declaration.</summary>
        public bool Importada { get; set; }
        public string NumeroDI { get; set; }
        public DateTime DataRegistro { get; set; }
        public int TotalAdicoes { get; set; }
        public string FornecedorNome { get; set; }
        /// <summary>The exporter as a calviFen.DeclaracaoImportacao.Entities.Fornecedor (part 025, which 016 does not reference).</summary>
        public object Fornecedor { get; set; }
        public string ImportadorNome { get; set; }
        public string ImportadorEnderecoUf { get; set; }
        public decimal LocalDescargaTotalReais { get; set; }
        public string InformacaoComplementar { get; set; }
        public decimal PesoLiquido { get; set; }
        public decimal PesoBruto { get; set; }
        public decimal FreteTotalReais { get; set; }
        public decimal SeguroTotalReais { get; set; }
        public List<DeclaracaoUnicaImportacaoAdicao> DeclaracaoUnicaImportacaoAdicoes { get; set; } = new List<DeclaracaoUnicaImportacaoAdicao>();
    }

    /// <summary>An addition of a DUIMP (one per DUIMP item) with its II, IPI, PIS and COFINS.</summary>
    public class DeclaracaoUnicaImportacaoAdicao
    {
        public int NumeroAdicao { get; set; }
        public string DadosMercadoriaCodigoNcm { get; set; }
        public decimal DadosMercadoriaPesoLiquido { get; set; }
        public decimal IiBaseCalculo { get; set; }
        public decimal IiAliquotaAdValorem { get; set; }
        public decimal IiAliquotaValorRecolher { get; set; }
        public decimal IpiBaseCalculo { get; set; }
        public decimal IpiAliquotaAdValorem { get; set; }
        public decimal IpiAliquotaValorRecolher { get; set; }
        public decimal CofinsBaseCalculoValor { get; set; }
        public decimal CofinsAliquotaAdValorem { get; set; }
        public decimal CofinsAliquotaValorRecolher { get; set; }
        public decimal PisBaseCalculoValor { get; set; }
        public decimal PisPasepAliquotaAdValorem { get; set; }
        public decimal PisPasepAliquotaValorRecolher { get; set; }
        public decimal PercentualFcpIcms { get; set; }
        public List<DeclaracaoUnicaImportacaoMercadoria> DeclaracaoUnicaImportacaoMercadorias { get; set; } = new List<DeclaracaoUnicaImportacaoMercadoria>();
    }

    /// <summary>The goods line of a DUIMP addition.</summary>
    public class DeclaracaoUnicaImportacaoMercadoria
    {
        public int NumeroAdicao { get; set; }
        public int NumeroSequencialItem { get; set; }
        public string CodigoNcm { get; set; }
        public string DescricaoMercadoria { get; set; }
        public string DescricaoComplementar { get; set; }
        public string UnidadeMedida { get; set; }
        public decimal Quantidade { get; set; }
        public decimal ValorUnitario { get; set; }
        public decimal ValorTotal { get; set; }
        public decimal PesoBruto { get; set; }
        public decimal PesoLiquido { get; set; }
        public decimal Frete { get; set; }
        public decimal Seguro { get; set; }
    }
}
