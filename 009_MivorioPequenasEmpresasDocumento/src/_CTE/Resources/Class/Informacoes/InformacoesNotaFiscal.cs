using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Outros;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    /// <summary>
    /// Describes a paper invoice carried by the CT-e. The tax and total values are stored as given
    /// and nothing here computes or checks them.
    /// </summary>
    public class InformacoesNotaFiscal
    {
        /// <summary>
        /// Número do romaneio associado à Nota Fiscal.
        /// </summary>
        public string NumeroRomaneio { get; set; }
        /// <summary>
        /// Número do pedido ao qual está associado à Nota Fiscal.
        /// </summary>
        public string NumeroPedido { get; set; }

        /// <summary>
        /// Modelo do documento fiscal.
        /// </summary>
        public ModeloNF Modelo { get; set; }

        /// <summary>
        /// Série do CT-e.
        /// </summary>
        public string Serie { get; set; }

        /// <summary>
        /// Número do documento fiscal.
        /// </summary>
        public string NumeroDocumento { get; set; }
        /// <summary>
        /// Data de Emissão
        /// </summary>
        public DateTime DatadeEmissao { get; set; }
        /// <summary>
        /// Valor da base de cálculo do ICMS.
        /// </summary>
        public decimal ValorBaseCalculoICMS { get; set; }
        /// <summary>
        /// Valor do ICMS.
        /// </summary>
        public decimal ValorICMS { get; set; }
        /// <summary>
        /// Valor da Base de Cálculo do ICMS Substituição Tributária.
        /// </summary>
        public decimal ValorBaseCalculoICMSST { get; set; }
        /// <summary>
        /// Valor total do ICMS devido por substituição tributária
        /// </summary>
        public decimal ValorICMSST { get; set; }
        /// <summary>
        /// Valor total dos produtos.
        /// </summary>
        public decimal ValorTotalProdutos { get; set; }
        /// <summary>
        /// Valor Total da Nota Fiscal.
        /// </summary>
        public decimal ValorNotaFiscal { get; set; }
        /// <summary>
        /// CFOP Predominante.
        /// </summary>
        public string CFOPPredominante { get; set; }

        /// <summary>
        /// Peso em KG.
        /// </summary>
        public decimal PesoEmKG { get; set; }

        /// <summary>
        /// PIN SUFRAMA Obrigatório preenchimento na operação de transporte destinado ao estado Zona Franca de Manaus.
        /// </summary>
        public string PINSuframa { get; set; }

        /// <summary>
        /// Previsão de Entrega
        /// </summary>
        public DateTime DataPrevistaEntrega { get; set; }

        /// <summary>
        /// Informações das Unidades de Transporte (Carreta/Reboque/Vagão) que estão sendo transportadas pela Unidade de Carga.
        /// </summary>
        public List<UnidadeTransporte> UnidadedeTransporte { get; set; }

        /// <summary>
        /// Informações das unidades de carga (Containeres/ULD/Outros).
        /// </summary>
        public List<InformacoesUnidadeCarga> UnidadedeCarga { get; set; }

        /// <summary>
        /// All values start at their defaults: decimals at zero, dates at DateTime.MinValue, and
        /// strings and lists as null. Unset decimals cannot be told apart from a real zero.
        /// </summary>
        public InformacoesNotaFiscal()
        {

        }

    }
}
