/*
 * Holds the credit data of a payment entry: the two reference numbers, scheduled and actual dates,
 * currency type and quantity, scheduled and actual amounts, and a CNAB string. Dates arrive as
 * strings. The Data and DataPagamento setters turn a date of the dd/dd/dddd shape into whatever
 * util.extrairData returns and keep anything else unchanged. clsSegmentoA carries one as its
 * Credito.
 */
using System;
using System.Text.RegularExpressions;

namespace dalroLor_DDA.ServicosBancarios.Segmento_A
{
    public class clsCredito
    {
        #region Atributos da classe clsCredito
        protected Utilidades.clsUtils util = new Utilidades.clsUtils();
        /// <summary>
        /// Matches two digits, slash, two digits, slash, four digits, anchored only at the start.
        /// So '05/03/2024 10:30' also matches, while '2024-03-05' and '05032024' do not.
        /// </summary>
        private Regex pattern = new Regex(@"(^[0-9]{2})/([0-9]{2})/([0-9]{4})");
        private string _SeuNumero = "";
        private string _Data = "";
        private string _DataPagamento = "";
        private string _NossoNumero = "";
        private string _DataRealPagamento = "";
        private string _Cnab = "";
        /// <summary>
        /// The parameterized constructor does not change this, so it stays "REA" unless TipoMoeda
        /// is assigned or copied.
        /// </summary>
        private string _TipoMoeda = "REA";
        private double _QtdMoeda = 0;
        private double _ValorPagamento = 0;
        private double _ValorRealPagamento = 0;
        #endregion

        #region Metodos da classe clsCredito
        public clsCredito() { }

        /// <summary>
        /// DataPagamento is assigned through its setter, so a date of the dd/dd/dddd shape is
        /// converted here. The empty default does not match and stays empty. TipoMoeda is not a
        /// parameter and keeps its initial value.
        /// </summary>
        public clsCredito(string seunumero = "", string datapagamento = "", double qtdmoeda = 0.0, double valorpagamento = 0.0,
                          string nossonumero = "", string datarealpagamento = "",  double valorrealpagamento = 0.0, string cnab = "")
        {
            SeuNumero = seunumero;
            DataPagamento = datapagamento;
            QtdMoeda = qtdmoeda;
            ValorPagamento = valorpagamento;
            NossoNumero = nossonumero;
            DataRealPagamento = datarealpagamento;
            ValorRealPagamento = valorrealpagamento;
            CNAB = cnab;
        }//FIM - Método construtor
        #endregion
        /// <summary>
        /// Copies every property except Data. DataPagamento passes through its setter again, so a
        /// stored value that still matches the pattern is parsed and converted once more.
        /// </summary>
        public clsCredito(clsCredito credito)
        {
            SeuNumero = credito.SeuNumero;
            TipoMoeda = credito.TipoMoeda;
            DataPagamento = credito.DataPagamento;
            QtdMoeda = credito.QtdMoeda;
            ValorPagamento = credito.ValorPagamento;
            NossoNumero = credito.NossoNumero;
            DataRealPagamento = credito.DataRealPagamento;
            ValorRealPagamento = credito.ValorRealPagamento;
            CNAB = credito.CNAB;
        }//FIM - Método construtor

        #region Propriedades da classe clsCredito
        public string SeuNumero
        {
            get { return _SeuNumero; }
            set { _SeuNumero = value; }
        }
        public string Data
        {
            get { return _Data; }
            // _Data is written before parsing. If DateTime.Parse throws FormatException on text
            // like 'abc', _Data keeps the new text while DataPagamento keeps its old value. A null
            // value is stored and then throws ArgumentNullException.
            set
            {
                _Data = value;
                // The extrairData result goes through the DataPagamento setter, so it is checked
                // against the pattern again and parsed a second time if it matches.
                DataPagamento = util.extrairData(DateTime.Parse(value));
            }
        }
        public string DataPagamento
        {
            get { return _DataPagamento; }
            set
            {
                // DateTime.Parse uses the current culture, so '05/03/2024' becomes 5 March under a
                // day-first culture and May 3 under a month-first one before extrairData sees it.
                // IsMatch throws ArgumentNullException on null.
                if (pattern.IsMatch(value))
                {
                    _DataPagamento = util.extrairData(DateTime.Parse(value));
                }
                else
                {
                    _DataPagamento = value;
                }
            }
        }
        public string TipoMoeda
        {
            get { return _TipoMoeda; }
            set { _TipoMoeda = value; }
        }
        public double QtdMoeda
        {
            get { return _QtdMoeda; }
            set { _QtdMoeda = value; }
        }
        public double ValorPagamento
        {
            get { return _ValorPagamento; }
            set { _ValorPagamento = value; }
        }
        public string NossoNumero
        {
            get { return _NossoNumero; }
            set { _NossoNumero = value; }
        }
        public string DataRealPagamento
        {
            get { return _DataRealPagamento; }
            set { _DataRealPagamento = value; }
        }
        public double ValorRealPagamento
        {
            get { return _ValorRealPagamento; }
            set { _ValorRealPagamento = value; }
        }
        public string CNAB
        {
            get { return _Cnab; }
            set { _Cnab = value; }
        }
        #endregion

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        // Use C# destructor syntax for finalization code.
        ~clsCredito()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
    }//FIM - Classe
}//FIM - Namespace
