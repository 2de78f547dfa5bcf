using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe de ISSQN a ser utilziado na NFS-e
    /// </summary>
    public class ISSQN
    {
        /// <summary>
        /// Valor da base de cálculo do ISSQN
        /// </summary>
        public decimal ValorBaseCalculo { get; set; }

        /// <summary>
        /// Aliquota do ISSQN
        /// </summary>
        public decimal Aliquota { get; set; }

        /// <summary>
        /// Valor do ISSQN
        /// </summary>
        public decimal Valor { get; set; }

        /// <summary>
        /// Codigo de municipio onde o Servico será prestado
        /// </summary>
        public int CodigoMunicipio { get; set; }

        /// <summary>
        /// Codigo da Lista de serviços
        /// </summary>
        public string ItemLista { get; set; }

        /// <summary>
        /// Valor de desconto ou redução
        /// </summary>
        public decimal ValorDeducaoReducaoBaseCalculo { get; set; }

        /// <summary>
        /// Valor de outras retenções
        /// </summary>
        public decimal ValorOutrasRetencoes { get; set; }

        /// <summary>
        /// Valor de Desconto Incondicionado
        /// </summary>
        public decimal ValorDescontoIncondicionado { get; set; }

        /// <summary>
        /// Valor de Desconto Condicionado
        /// </summary>
        public decimal ValorDescontoCondicionado { get; set; }

        /// <summary>
        /// Valor de Retenção de ISS
        /// </summary>
        public decimal ValorRetencaoISS { get; set; }

        /// <summary>
        /// Informação da exigibilidade do ISSQN
        /// </summary>
        public ExigibilidadeISS ExigibilidadeISS { get; set; }

        /// <summary>
        /// Codigo de Serviço
        /// </summary>
        public string CodigoServico { get; set; }

        /// <summary>
        /// Codigo de Município onde existe a incidência do ISSQN para o 
        /// Produto/Serviço Prestado
        /// </summary>
        public int CodigoMunicipioIncidencia { get; set; }

        /// <summary>
        /// Codigo de Pais
        /// </summary>
        public int CodigoPais { get; set; }

        /// <summary>
        /// Número do Processo Judicial ou Administrativo
        /// </summary>
        public string NumeroProcessoJudicial { get; set; }

        /// <summary>
        /// Informação do incentivo fiscal
        /// </summary>
        public IncentivoFiscal IncentivoFiscal { get; set; }

        /// <summary>
        /// Informação do ISS Devolvido
        /// </summary>
        public string InformacaoImpostoDevolvido { get; set; }

        /// <summary>
        /// Percentual da mercadoria devolvida
        /// </summary>
        public decimal PercentualMercadoriaDevolvida { get; set; }

        /// <summary>
        /// Informação da IPI Devolvido
        /// </summary>
        public string InformacaoIPIDevolvido { get; set; }

        /// <summary>
        /// Valor da IPI Devolvido
        /// </summary>
        public decimal ValorIPIDevolvido { get; set; }

        /// <summary>
        /// Informação adicional do produto
        /// </summary>
        public string InformacaoAdicionalProduto { get; set; }
    }
}
