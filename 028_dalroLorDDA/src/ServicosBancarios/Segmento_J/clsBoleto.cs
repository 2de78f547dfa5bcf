/*
 * Boleto data on top of clsBanco, parsed by position from a payment barcode. Setting
 * LinhaDigitavel rearranges it through clsUtils into barcode order and assigns CodigoDeBarras,
 * whose setter runs setBoleto to fill NrBanco, CodigoMoeda, FatorVencimento, ValorDoTitulo, DV and
 * CampoLivre. Dates, discount, addition, SeuNumero and the other values are stored as callers set
 * them. The constructors that take a barcode or a line go through the same setters.
 */
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Utilidades;
using System;
using System.Linq;

namespace dalroLor_DDA.ServicosBancarios.Segmento_J
{
    public class clsBoleto : clsBanco, IDisposable
    {
        /// <summary>
        /// Holds no state; used for the line conversion and the positional reads.
        /// </summary>
        private clsUtils util = new clsUtils();
        private string _CodigoDeBarras = "";
        private string _LinhaDigitavel = "";
        /// <summary>
        /// Retorna o codigo de barras
        /// </summary>
        public string CodigoDeBarras
        {
            get { return _CodigoDeBarras; }
            // The raw text is stored before parsing, so it is kept even if setBoleto throws
            // partway; the value needs at least 19 characters with a digit at index 3, or
            // Substring or Convert.ToInt32 throws.
            set
            {
                _CodigoDeBarras = value;
                setBoleto(value);
            }
        }
        /// <summary>
        /// Retorna a Linha Digitavel
        /// </summary>
        public string LinhaDigitavel
        {
            get { return _LinhaDigitavel; }
            set
            {
                _LinhaDigitavel = value;
                // Assigning the property, not its field, is what triggers setBoleto; the line is
                // first rearranged into barcode order, so the two properties hold the digits in
                // different orders.
                CodigoDeBarras = util.convertToCodigoDeBarras(value);
            }
        }

        /// <summary>
        /// Parsed from the barcode digit at index 3; the Moeda string below is separate and set
        /// only by callers and the copy constructor.
        /// </summary>
        private int _CodigoMoeda;
        public int CodigoMoeda
        {
            get
            {
                return _CodigoMoeda;
            }
            set
            {
                _CodigoMoeda = value;
            }
        }

        private string _FatorVencimento = "";
        public string FatorVencimento
        {
            get
            {
                return _FatorVencimento;
            }
            set
            {
                _FatorVencimento = value;
            }
        }

        /// <summary>
        /// Set only by callers and the copy constructor; the amount parsed from the barcode goes to
        /// ValorDoTitulo.
        /// </summary>
        private double _ValorTitulo;
        public double ValorTitulo
        {
            get
            {
                return _ValorTitulo;
            }
            set
            {
                _ValorTitulo = value;
            }
        }

        private string _DataVencimento = "";
        public string DataVencimento
        {
            get { return _DataVencimento; }
            set { _DataVencimento = value; }
        }

        private double _ValorDoTitulo;
        public double ValorDoTitulo
        {
            get { return _ValorDoTitulo; }
            set { _ValorDoTitulo = value; }
        }

        private double _Desconto;
        public double Desconto
        {
            get { return _Desconto; }
            set { _Desconto = value; }
        }

        private double _Acrescimo;
        public double Acrescimo
        {
            get { return _Acrescimo; }
            set { _Acrescimo = value; }
        }

        private string _DataPagamento = "";
        public string DataPagamento
        {
            get { return _DataPagamento; }
            set { _DataPagamento = value; }
        }

        private double _QtdMoeda;
        public double QtdMoeda
        {
            get { return _QtdMoeda; }
            set { _QtdMoeda = value; }
        }

        private string _SeuNumero = "";
        public string SeuNumero
        {
            get
            {
                return _SeuNumero;
            }
            set
            {
                _SeuNumero = value;
            }
        }

        private string _DV = "";
        public string DV
        {
            get
            {
                return _DV;
            }
            set
            {
                _DV = value;
            }
        }

        private string _Moeda = "";
        public string Moeda
        {
            get
            {
                return _Moeda;
            }
            set
            {
                _Moeda = value;
            }
        }

        private string _CampoLivre = "";
        public string CampoLivre
        {
            get
            {
                return _CampoLivre;
            }
            set
            {
                _CampoLivre = value;
            }
        }

        /// <summary>
        /// Writes a console line, runs Dispose(true), which only logs, and suppresses finalization
        /// so the finalizer does not run Dispose(false) afterwards.
        /// </summary>
        public void Dispose()
        {
            Console.WriteLine("Dispose called from outside");
            Dispose(true);
            // Suppress finalization.
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            Console.WriteLine("Actual Dispose called with a " + disposing);
        }

        ~clsBoleto()
        {
            Dispose(false);
        }
        /// <summary>
        /// Construtor sem paramentro
        /// </summary>
        public clsBoleto() { }
        /// <summary>
        /// Construtor com CODIGO DE BARRAS
        /// </summary>

        public clsBoleto(string cdb = "", string ln = "")
        {
            // Both may be given; the line is applied second, so the barcode derived from it
            // replaces the one set from cdb.
            if (!string.IsNullOrEmpty(cdb))
                CodigoDeBarras = cdb;
            if (!string.IsNullOrEmpty(ln))
                LinhaDigitavel = ln;
        }

        public clsBoleto(clsBoleto boleto)
        {
            // The barcode goes through the setter, so the fields derived from it are recomputed
            // rather than copied; a source without a barcode of at least 19 characters makes this
            // throw.
            CodigoDeBarras = boleto.CodigoDeBarras;
            if (!string.IsNullOrEmpty(boleto.LinhaDigitavel))
                LinhaDigitavel = boleto.LinhaDigitavel;
            SeuNumero = boleto.SeuNumero;
            DataPagamento = boleto.DataPagamento;
            Desconto = boleto.Desconto;
            Acrescimo = boleto.Acrescimo;
            DataVencimento = boleto.DataVencimento;
            ValorTitulo = boleto.ValorTitulo;
            ValorDoTitulo = boleto.ValorDoTitulo;
            QtdMoeda = boleto.QtdMoeda;
            Moeda = boleto.Moeda;
        }

        /// <summary>
        /// Reads a barcode in 44-digit order: bank at 0-2, currency at 3, check digit at 4, due
        /// factor at 5-8, value at 9-18 and free field from 19 on.
        /// </summary>
        protected void setBoleto(string codigoBarra)
        {
            this.NrBanco = util.ExtrairBancoFavorecido(codigoBarra);
            this.CodigoMoeda = util.ExtrairMoeda(codigoBarra);
            this.FatorVencimento = util.ExtrairFatorDeVencimento(codigoBarra);
            // The ten value digits are cents: "0000012345" has no 15-digit run for
            // convertToDouble's regex, parses as 12345 and becomes 123.45.
            this.ValorDoTitulo = util.convertToDouble(util.ExtrairValor(codigoBarra)) / 100;
            this.DV = util.ExtrairDigitoVerificador(codigoBarra);
            this.CampoLivre = util.ExtrairCampoLivre(codigoBarra);
        }
    }
}
