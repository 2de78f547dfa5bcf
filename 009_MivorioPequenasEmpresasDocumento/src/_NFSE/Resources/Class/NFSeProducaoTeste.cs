/*
 * Payment-terms data: a condition type, an installment count and a list of installments, each with
 * a number, due date and amount. Nothing here ties QuantidadeParcelas to the list's size.
 */
using System;
using System.Collections.Generic;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
{
    public class CondicaoPagamento
    {
        public TipoCondicaoPagamento TipoCondicaoPagamento { get; set; }
        public int QuantidadeParcelas { get; set; }
        public IList<ParcelaNota> Parcelas { get; set; }
    }

    public class ParcelaNota
    {
        public int NumeroParcela { get; set; }
        public DateTime DataVencimento { get; set; }
        public decimal Valor { get; set; }
    }
}
