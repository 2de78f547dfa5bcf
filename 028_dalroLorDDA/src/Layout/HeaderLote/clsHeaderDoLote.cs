/*
 * Holds the data of one batch header as a plain container: a control block, a batch service block,
 * the company, its account, an address and a payment-type string. Each constructor first fills
 * every part with a fresh empty object. The parameterized and copying forms then replace those
 * objects with the given references, so a header shares its parts with whoever supplied them.
 * clsLoteA keeps one of these as its headerLote. Nothing in this class formats or validates the
 * values.
 */
using System;
using dalroLor_DDA.Layout.ControleServico;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Layout.TrailerLote;


namespace dalroLor_DDA.Layout.HeaderLote
{
    public class clsHeaderDoLote
    {
        #region Atributos da classe clsHeaderDoLote
        /// <summary>
        /// Field initializers run before any constructor body, so these objects exist before the
        /// constructor reassigns them. _Endereco alone starts null, but each constructor assigns
        /// it.
        /// </summary>
        private clsControle _Controle = new clsControle();
        private clsServicoLote _ServicoLote = new clsServicoLote();
        private clsEmpresa _Empresa = new clsEmpresa();
        private clsConta _Conta = new clsConta();
        private clsEndereco _Endereco = null;
        private string _TipoFormaPagamento = "";
        #endregion

        #region Métodos da classe clsHeaderDoLote
        public clsHeaderDoLote()
        {
            Controle = new clsControle();
            ServicoLote = new clsServicoLote();
            Empresa = new clsEmpresa();
            Conta = new clsConta();
            Endereco = new clsEndereco();
        }//FIM - Metodo construtor - SEM PARAMETRO

        /// <summary>
        /// Stores the caller's objects themselves, not copies, so changing a field of controle or
        /// conta after construction changes this header too. Null arguments are stored as null,
        /// since nothing checks them.
        /// </summary>
        public clsHeaderDoLote(clsControle controle, clsServicoLote servico, clsEmpresa empresa, clsConta conta, clsEndereco endereco, string tipo)
        {
            Controle = new clsControle();
            ServicoLote = new clsServicoLote();
            Empresa = new clsEmpresa();
            Conta = new clsConta();
            Endereco = new clsEndereco();

            Controle = controle;
            ServicoLote = servico;
            Empresa = empresa;
            Conta = conta;
            Endereco = endereco;
            TipoFormaPagamento = tipo;
        }//FIM - Metodo construtor - COM PARAMETROS
        #endregion


        /// <summary>
        /// Shallow copy: both headers point at the same Controle, ServicoLote, Empresa, Conta and
        /// Endereco objects, so editing one header's Empresa also edits the other's. A null header
        /// throws NullReferenceException at the first read.
        /// </summary>
        public clsHeaderDoLote(clsHeaderDoLote header)
        {
            Controle = new clsControle();
            ServicoLote = new clsServicoLote();
            Empresa = new clsEmpresa();
            Conta = new clsConta();
            Endereco = new clsEndereco();

            Controle = header.Controle;
            ServicoLote = header.ServicoLote;
            Empresa = header.Empresa;
            Conta = header.Conta;
            Endereco = header.Endereco;
            TipoFormaPagamento = header.TipoFormaPagamento;
        }//FIM - Método construtor

        #region Propriedades da classe clsHeaderDoLote
        public clsControle Controle
        {
            get { return _Controle; }
            set { _Controle = value; }
        }//FIM - Propriedade Controle

        public clsServicoLote ServicoLote
        {
            get { return _ServicoLote; }
            set { _ServicoLote = value; }
        }//FIM - Propriedade ServicoLote

        public clsEmpresa Empresa
        {
            get { return _Empresa; }
            set { _Empresa = value; }
        }//FIM - Propriedade Empresa

        public clsConta Conta
        {
            get { return _Conta; }
            set { _Conta = value; }
        }//FIM - Propriedade Conta

        public clsEndereco Endereco
        {
            get { return _Endereco; }
            set { _Endereco = value; }
        }//FIM - Propriedade Endereco

        public string TipoFormaPagamento
        {
            get { return _TipoFormaPagamento; }
            set { _TipoFormaPagamento = value; }
        }//FIM - Propriedade TipoFormaPagamento

        /// <summary>
        /// Dispose(bool) has an empty body, so this call releases nothing. It only tells the
        /// garbage collector to skip the finalizer for this instance.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        // Use C# destructor syntax for finalization code.
        ~clsHeaderDoLote()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        #endregion
    }//FIM - Classe
}//FIM - Namespace
