/*
 * Holds one O segment record: registry numbers, names, invoice number, identifiers, dates,
 * amounts, a typeable line and a barcode, plus the favoured and DDA accounts with control and
 * service parts. Several setters also fill a second field. DataDeVencimento and DatadePagamento
 * parse their text and store the extracted date, ValorPago also sets ValorTitulo, and
 * NrLinhaDigitavel fills CodigoBarras. When the derived field is also set directly, the last
 * assignment wins, so the order in which these properties are set matters.
 */
using System;
using dalroLor_DDA.Utilidades;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.ContaBancaria;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_O
{
    public class SegmentoO
    {
        #region Variáveis

        private String _segmento = "O";
        private String _moeda = "REA";

        public int CodigoBanco { get; set; }
        public int CodigoLote { get; set; }
        public int TipoRegistro { get; set; }
        public int NumeroRegistro { get; set; }

        public Int32 TipoMovimento { get; set; }

        public String Segmento
        {
            get { return _segmento; }
            set { _segmento = value; }
        }

        private String _NrLinhaDigitavel = "";
        private String _CodigoBarras = "";

        public String Moeda
        {
            get { return _moeda; }
            set { _moeda = value; }
        }

        public String NomeConcessionaria { get; set; }

        public String NumeroNotaFiscal { get; set; }

        public String SeuNumero { get; set; }

        private String _NossoNumero = "";
        public String NossoNumero
        {
            get { return _NossoNumero; }
            set { _NossoNumero = value; }
        }

        private String _Ocorrencia = "";
        public String Ocorrencia
        {
            get { return _Ocorrencia; }
            set { _Ocorrencia = value; }
        }

        private String _DataPagamento = "";
        private String _DataDeVencimento = "";
        private String _DataVencimento = "";

        public String DataDeVencimento
        {
            get { return _DataVencimento; }
            set
            {
                // The raw text goes into the same field the getter reads, so the DateTime.Parse
                // below reads back value. The parse uses the current culture and throws
                // FormatException for unparsable text or ArgumentNullException for null, after the
                // raw text is already stored.
                _DataVencimento = value;
                // The extracted text replaces the raw value, so DataDeVencimento and
                // DataVencimento both return what extrairData produced.
                DataVencimento = _util.extrairData(DateTime.Parse(DataDeVencimento));
            }
        }

        public String DataVencimento
        {
            get
            {
                // No reparse: the field already holds the extracted or assigned text.
                return _DataVencimento;
            }
            set { _DataVencimento = value; }
        }

        public String DatadePagamento
        {
            get { return _DataPagamento; }
            set
            {
                // Same order as DataDeVencimento: the raw text is stored first, read back for
                // DateTime.Parse, and then overwritten with extrairData's result. A parse failure
                // leaves the raw text in place.
                _DataPagamento = value;
                DataPagamento = _util.extrairData(DateTime.Parse(DatadePagamento));
            }
        }

        public String DataPagamento
        {
            get
            {
                return _DataPagamento;
            }
            set { _DataPagamento = value; }
        }

        private Double _ValorTitulo;
        private Double _ValorPagamento;

        public String NomeCedente { get; set; }

        public Decimal QuantidadeMoeda { get; set; }

        /// <summary>
        /// Setting the paid amount also sets ValorTitulo to the same value. To keep a different
        /// title amount, assign ValorTitulo after ValorPago.
        /// </summary>
        public Double ValorPago { get { return _ValorPagamento; } set { _ValorPagamento = value; ValorTitulo = value; } }
        
        public Double ValorTitulo { get { return _ValorTitulo; } set { _ValorTitulo = value; } }

        private clsUtils _util = new clsUtils();
        public clsUtils Util
        {
            get { return _util; }
            set { _util = value; }
        }

        private clsControle _controle = new clsControle();
        public clsControle Controle
        {
            get { return _controle; }
            set { _controle = value; }
        }

        private clsServico _servico = new clsServico();
        public clsServico Servico
        {
            get { return _servico; }
            set { _servico = value; }
        }

        private clsConta _contaFavorecido = new clsConta();
        public clsConta ContaFavorecido
        {
            get { return _contaFavorecido; }
            set { _contaFavorecido = value; }
        }

        private clsConta _contaDDA = new clsConta();
        public clsConta ContaDDA
        {
            get { return _contaDDA; }
            set { _contaDDA = value; }
        }
        #endregion

        #region Métodos

        public String NrLinhaDigitavel
        {
            get { return _NrLinhaDigitavel; }
            set
            {
                _NrLinhaDigitavel = value;

                try
                {
                    // Null or empty input stores the value but leaves CodigoBarras unchanged.
                    // Otherwise spaces are removed, so "1234 5678" becomes "12345678", and no
                    // other character is checked or converted.
                    if (!String.IsNullOrEmpty(value))
                    {
                        CodigoBarras = value.Replace(" ", "");
                    }
                }
                catch (Exception ex)
                {
                    throw new System.Exception("A linha digitável não é válida.", ex);
                }
            }
        }

        public String CodigoBarras
        {
            get { return _CodigoBarras; }
            set { _CodigoBarras = value; }
        }

        #endregion

        /// <summary>
        /// Replaces the field-initializer objects with fresh ones, giving each SegmentoO its own
        /// control, service and account instances. Both accounts come from the parameterless
        /// clsConta, so no bank lookup runs.
        /// </summary>
        public SegmentoO()
        {
            this.Controle = new clsControle();
            this.Servico = new clsServico();
            this.ContaFavorecido = new clsConta();
            this.ContaDDA = new clsConta();
        }

        public SegmentoO(SegmentoO segmento)
        {
            this.Controle = new clsControle();
            this.Servico = new clsServico();
            this.ContaFavorecido = new clsConta();
            this.ContaDDA = new clsConta();
        }
    }
}
