/*
 * Holds the codes, amounts, withholdings and rates of one service as independent settable values.
 * No property computes another, so totals such as BaseCalculo, ValorIss and ValorLiquidoNfse hold
 * only what the caller assigns. NFSETransmitir carries one instance in Servico and more in
 * Servicos.
 */
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    /// <summary>O serviço prestado: códigos, valores, retenções e alíquotas.</summary>
    public class Servico
    {
        public string ItemListaServico { get; set; }
        public int ItemServico { get; set; }
        public int CodigoCnae { get; set; }
        public string CodigoTributacaoMunicipio { get; set; }
        public int CodigoFiscalPrestacaoServico { get; set; }
        public int NumeroTributacaoIssqn { get; set; }
        public string Discriminacao { get; set; }
        public string DescricaoServico { get; set; }
        public string Unidade { get; set; }
        public int Quantidade { get; set; }
        public int CodigoMunicipio { get; set; }
        public int CodigoMunicipioPrestacaoServico { get; set; }
        public string CodigoMunicipioTributacaoServico { get; set; }
        /// <summary>
        /// A string here, while Prestador.CodigoSiafi and Endereco.CodigoSiafi are int.
        /// </summary>
        public string CodigoSiafi { get; set; }
        public string NumeroProcesso { get; set; }
        /// <summary>
        /// Confirmacao has no 0 member, so an unset IssRetido holds (Confirmacao)0, which is
        /// neither Sim nor Nao; the same goes for ExigibilidadeIss and TipoTributacao, whose values
        /// start at 1.
        /// </summary>
        public Confirmacao IssRetido { get; set; }
        public ExigibilidadeIss ExigibilidadeIss { get; set; }
        public TipoTributacao TipoTributacao { get; set; }
        public decimal ValorServico { get; set; }
        public decimal ValorDeducoes { get; set; }
        public decimal ValorPis { get; set; }
        public decimal ValorCofins { get; set; }
        public decimal ValorInss { get; set; }
        public decimal ValorIr { get; set; }
        public decimal ValorCsll { get; set; }
        public decimal OutrasRetencoes { get; set; }
        public decimal ValorIss { get; set; }
        public decimal ValorIssRetido { get; set; }
        public decimal BaseCalculo { get; set; }
        public decimal Aliquota { get; set; }
        public decimal AliquotaPis { get; set; }
        public decimal AliquotaCofins { get; set; }
        public decimal AliquotaInss { get; set; }
        public decimal AliquotaIr { get; set; }
        public decimal AliquotaCsll { get; set; }
        public decimal ValorLiquidoNfse { get; set; }
        public decimal DescontoIncondicionado { get; set; }
        public decimal DescontoCondicionado { get; set; }
        /// <summary>
        /// Starts as an empty list, so items can be added without a null check.
        /// </summary>
        public List<CondicaoPagamento> CondicaoPagamentoList { get; set; } = new List<CondicaoPagamento>();
    }
}
