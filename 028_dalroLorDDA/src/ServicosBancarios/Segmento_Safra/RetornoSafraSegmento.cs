/*
 * Holds one detail record as mostly string properties, so values keep the text they were given.
 * Only DataPagamento and DataVencimento do work in their setters: they rewrite a six-character
 * value into three hyphen-separated pairs. The other date fields, such as
 * DataPagamentoCompromisso, and all money values are stored exactly as assigned.
 */
using System;

namespace dalroLor_DDA.ServicosBancarios.Segmento_Safra
{
    public class RetornoSafraSegmento
    {
        public string IdentificadorRegistro { get; set; }

        /// <summary>
        /// *
        /// Postar Brancos
        /// </summary>
        public string NumeroInstrucao { get; set; }

        public string CodigoInscricao { get; set; }

        public string CodigoArquivo { get; set; }

        public string IdentificadorArquivo { get; set; }

        public string CodigoServico { get; set; }

        public string Edens_Servico { get; set; }

        public string UsoExclusivo { get; set; }

        public string NossoNumero { get; set; }

        public string NumeroConta { get; set; }

        public string CodigoAgencia { get; set; }

        public string NumeroCompromisso { get; set; }

        public string NegociacaoCompromisso { get; set; }

        public string CodigoOcorrencia { get; set; }

        public string CodigoOperacao { get; set; }

        /// <summary>
        /// Brancos
        /// </summary>
        public string BancoDestino { get; set; }

        public string TipoPagamento { get; set; }

        public string TipoDocumento { get; set; }

        public string Entidade { get; set; }

        public string NomeBanco { get; set; }

        public string DataGeracao { get; set; }

        public string CPFCNPJFornecedor { get; set; }

        /// <summary>
        /// The only int property; whatever fills it must convert the record text first.
        /// </summary>
        public int NumeroArquivo { get; set; }

        public string CodigoFornecedor { get; set; }

        /// <summary>
        /// Stays null until a non-empty value is assigned.
        /// </summary>
        private string _dataPagamento;

        public string DataPagamento
        {
            get
            {
                return _dataPagamento;
            }
            set
            {
                // An empty value leaves the previous date unchanged; null throws
                // NullReferenceException from Equals, and a non-empty value shorter than six
                // characters throws ArgumentOutOfRangeException from Substring.
                if (value.Equals(""))
                {
                    return;
                }
                // Splits the first six characters into pairs, so "123456" becomes "12-34-56";
                // anything after the sixth character is dropped.
                _dataPagamento = value.Substring(0, 2) + "-" + value.Substring(2, 2) + "-" + value.Substring(4, 2);
            }
        }

        /// <summary>
        /// Kept exactly as assigned, unlike DataPagamento.
        /// </summary>
        public string DataPagamentoCompromisso { get; set; }

        public string DataVencimentoCompromisso { get; set; }

        private string _dataVencimento;

        public string DataVencimento
        {
            get
            {
                return _dataVencimento;
            }
            set
            {
                // Same empty, null and length rules as DataPagamento.
                if (value.Equals(""))
                {
                    return;
                }
                // Reading the property back returns the hyphenated form, not the raw six
                // characters.
                _dataVencimento = value.Substring(0, 2) + "-" + value.Substring(2, 2) + "-" + value.Substring(4, 2);
            }
        }

        public string SacadorAvalista { get; set; }

        public string ValorCompromisso { get; set; }

        public string DataOcorrencia { get; set; }

        public string SeuNumeroCompromisso { get; set; }

        public string NumeroLote { get; set; }

        public string CodigoRejeicao { get; set; }

        public string DsRejeicao { get; set; }

        public string SequenciaCompromisso { get; set; }

        public string CodigoISPB { get; set; }

        public string SequenciaLote { get; set; }

        public string DsFornecedor { get; set; }

        public string AgenciaDestino { get; set; }

        public string ContaDestino { get; set; }

        public string AceiteDDA { get; set; }

        public string TipoPessoaDDA { get; set; }

        public string CNPJCompartDDA { get; set; }

        public string SeuNumeroDDA { get; set; }

        public string NumeroSequencial { get; set; }

        /// <summary>
        /// Money values are text here; no parsing or scaling happens in this class.
        /// </summary>
        public string ValorMulta { get; set; }

        public string ValorAbatido { get; set; }

        public string ValorDesconto { get; set; }

        public string ValorPago { get; set; }

        public string ValorAutorizado { get; set; }

        public string CompDestino { get; set; }

        public string NumeroContaDestino { get; set; }

        public string NomeAgenciaDestino { get; set; }

        public string NumeroCheque { get; set; }

        public string NumeroLancamento { get; set; }

        public string AgenciaPagamento { get; set; }

        public string CodigoMoeda { get; set; }
    }
}
