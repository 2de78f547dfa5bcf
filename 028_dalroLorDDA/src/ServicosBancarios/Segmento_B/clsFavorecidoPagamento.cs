/*
 * Two payment-data holders. clsFavorecido pairs a company object with an address object.
 * clsPagamento keeps a due date as text, the amounts as doubles, and a Pix key type and key. Each
 * class has a copy constructor. clsFavorecido's copy shares its two objects with the source, while
 * clsPagamento's copy takes its own values. Both classes follow the Dispose pattern with an empty
 * Dispose(bool) that subclasses can override.
 */
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;

namespace dalroLor_DDA.ServicosBancarios.Segmento_B
{
    public class clsFavorecido
    {
        private dalroLor_DDA.Entidade.clsEmpresa _Empresa;
        public dalroLor_DDA.Entidade.clsEmpresa Empresa
        {
            set { _Empresa = value; }
            get { return _Empresa; }
        }

        private dalroLor_DDA.Entidade.clsEndereco _Endereco;
        public dalroLor_DDA.Entidade.clsEndereco Endereco
        {
            set { _Endereco = value; }
            get { return _Endereco; }
        }

        /// <summary>
        /// Starts with non-null Empresa and Endereco, so callers can fill their fields directly
        /// without creating them first.
        /// </summary>
        public clsFavorecido()
        {
            this.Empresa = new dalroLor_DDA.Entidade.clsEmpresa();
            this.Endereco = new dalroLor_DDA.Entidade.clsEndereco();
        }

        /// <summary>
        /// The instance keeps the passed objects themselves, so a change made through either
        /// reference is seen by both; a null argument leaves that property null.
        /// </summary>
        public clsFavorecido(dalroLor_DDA.Entidade.clsEmpresa empresa, dalroLor_DDA.Entidade.clsEndereco endereco)
        {
            Empresa = new dalroLor_DDA.Entidade.clsEmpresa();
            Endereco = new dalroLor_DDA.Entidade.clsEndereco();

            this.Empresa = empresa;
            this.Endereco = endereco;
        }

        public clsFavorecido(clsFavorecido favorecido)
        {
            Empresa = new dalroLor_DDA.Entidade.clsEmpresa();
            Endereco = new dalroLor_DDA.Entidade.clsEndereco();

            this.Empresa = favorecido.Empresa;
            this.Endereco = favorecido.Endereco;
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        public void Dispose()
        {
            // Suppressing finalization after Dispose(true) stops the finalizer from later running
            // Dispose(false) on the same object.
            Dispose(true);
            System.GC.SuppressFinalize(this);
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        /// <param name="disposing"></param>
        protected virtual void Dispose(bool disposing)
        {
        }

        /// <summary>
        /// destructor que executa o Dispose
        /// </summary>
        ~clsFavorecido()
        {
            // Passes false so an override of Dispose(bool) can tell it is running from the
            // finalizer rather than from an explicit Dispose call.
            Dispose(false);
        }
    }

    public class clsPagamento
    {
        /// <summary>
        /// The due date is stored exactly as given; nothing here parses it or checks its format.
        /// </summary>
        private string _DataVencimento = "";
        public string DataVencimento
        {
            set { _DataVencimento = value; }
            get { return _DataVencimento; }
        }

        private double _ValorDocumento = 0;
        public double ValorDocumento
        {
            set { _ValorDocumento = value; }
            get { return _ValorDocumento; }
        }


        private double _Abatimento = 0;
        public double Abatimento
        {
            set { _Abatimento = value; }
            get { return _Abatimento; }
        }

        private double _Desconto = 0;
        public double Desconto
        {
            set { _Desconto = value; }
            get { return _Desconto; }
        }


        private double _Mora = 0;
        public double Mora
        {
            set { _Mora = value; }
            get { return _Mora; }
        }


        private double _Multa = 0;
        public double Multa
        {
            set { _Multa = value; }
            get { return _Multa; }
        }

        /// <summary>
        /// Calling new clsPagamento() with no arguments binds here rather than to the all-optional
        /// constructor, and leaves the same "" and 0 defaults.
        /// </summary>
        public clsPagamento()
        { 
        }

        /// <summary>
        /// Every argument is optional. For example, new clsPagamento("2024-01-31", 150.0) sets the
        /// date and value and leaves the other four amounts at 0 and both Pix fields empty.
        /// </summary>
        public clsPagamento(string datavencimento = "", double valordocumento = 0.0, 
            double abatimento = 0.0, double desconto = 0.0, double mora = 0.0, double multa = 0.0, string tipoChavePix = "", string chavePix = "")
        {
            DataVencimento = datavencimento;
            ValorDocumento = valordocumento;
            Abatimento = abatimento;
            Desconto = desconto;
            Mora = mora;
            Multa = multa;
            ChavePix = chavePix;
            TipoChavePix = tipoChavePix;
        }

        /// <summary>
        /// Copies all eight values. Strings are immutable and doubles are value types, so later
        /// changes to either object do not affect the other; a null pagamento throws
        /// NullReferenceException.
        /// </summary>
        public clsPagamento(clsPagamento pagamento)
        {
            DataVencimento = pagamento.DataVencimento;
            ValorDocumento = pagamento.ValorDocumento;
            Abatimento = pagamento.Abatimento;
            Desconto = pagamento.Desconto;
            Mora = pagamento.Mora;
            Multa = pagamento.Multa;
            ChavePix = pagamento.ChavePix;
            TipoChavePix = pagamento.TipoChavePix;
        }

        /// <summary>
        /// The constructors above can assign these Pix fields because field initializers run before
        /// any constructor body, wherever the fields are declared.
        /// </summary>
        private string _TipoChavePix = "";
        public string TipoChavePix
        {
            set { _TipoChavePix = value; }
            get { return _TipoChavePix; }
        }


        private string _ChavePix = "";
        public string ChavePix
        {
            set { _ChavePix = value; }
            get { return _ChavePix; }
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        /// <param name="disposing"></param>
        protected virtual void Dispose(bool disposing)
        {
        }

        /// <summary>
        /// destructor que executa o Dispose
        /// </summary>
        ~clsPagamento()
        {
            Dispose(false);
        }
    }
}
