/*
 * Models one payment entry of a batch: control and service blocks, the beneficiary, the
 * beneficiary's account, and a clsCredito with dates and amounts. It also holds string fields for
 * the return document, information, purpose codes, CNAB, notice and occurrence. It is the only
 * class here that declares System.IDisposable, so it can be used in a using statement, though
 * Dispose releases nothing. The parameterized and copying constructors share object references
 * with their sources, and clsListaA pairs one of these with a clsSegmentoB.
 */
using System;
using dalroLor_DDA.Entidade;
using dalroLor_DDA.ContaBancaria;
using dalroLor_DDA.Layout.ControleServico;

namespace dalroLor_DDA.ServicosBancarios.Segmento_A
{
    public class clsSegmentoA : System.IDisposable
    {
        #region Atributos da classe clsSegmentoA
        private clsControle _Controle = new clsControle();
        private clsServico _Servico = new clsServico();
        private clsEntidade _Favorecido = new clsEntidade();
        private clsConta _ContaFavorecido = new clsConta();
        private clsCredito _Credito = new clsCredito();
        /// <summary>
        /// Starts as "0", not empty, and the parameterized constructor also defaults it to "0", so
        /// both paths agree.
        /// </summary>
        private string _NrDocumentoRetorno = "0";
        private string _Informacao = "";
        private string _CodigoFinalidadeDOC = "";
        private string _CodigoFinalidadeTED = "";
        private string _CodigoFinalidadeComplementar = "";
        private string _CNAB = "";
        /// <summary>
        /// Starts as "0" here, but the parameterized constructor defaults aviso to the empty
        /// string. An instance built with that constructor's defaults has Aviso "", while new
        /// clsSegmentoA() has "0".
        /// </summary>
        private string _Aviso = "0";
        private string _Ocorrencia = "";
        #endregion

        #region Metodos da classe clsSegmentoA
        public clsSegmentoA()
        {
            Controle = new clsControle();
            Servico = new clsServico();
            Favorecido = new clsEntidade();
            ContaFavorecido = new clsConta();
            Credito = new clsCredito();
        }//FIM - Metodo construtor - SEM PARAMETRO

        //Metodo construtor - COM PARAMETROS
        public clsSegmentoA(clsControle controle, clsServico servico, clsEntidade favorecido, clsConta conta, clsCredito credito,
            string nrdocretorno = "0", string info = "", string coddoc = "", string codted = "", string codfcomp = "", string cnab = "",
            string aviso = "", string ocorrncia = "")
        {
            // All five object members are then taken by reference from the arguments, so a null
            // conta or credito is stored as null. The string parameters are stored as given, with
            // no length or format checks.
            Controle = new clsControle();
            Servico = new clsServico();
            Favorecido = new clsEntidade();
            ContaFavorecido = new clsConta();
            Credito = new clsCredito();

            Controle = controle;
            Servico = servico;
            Favorecido = favorecido;
            ContaFavorecido = conta;
            Credito = credito;
            NrDocumentoRetorno = nrdocretorno;
            Informacao = info;
            CodigoFinalidadeDOC = coddoc;
            CodigoFinalidadeTED = codted;
            CodigoFinalidadeComplementar = codfcomp;
            CNAB = cnab;
            Aviso = aviso;
            Ocorrencia = ocorrncia;
        }//FIM - Metodo construtor

        #endregion

        /// <summary>
        /// Shallow copy: the five object members are shared with segmento, so changing
        /// Credito.ValorPagamento through either instance changes both. The string fields are
        /// immutable and are copied.
        /// </summary>
        public clsSegmentoA(clsSegmentoA segmento)
        {
            Controle = new clsControle();
            Servico = new clsServico();
            Favorecido = new clsEntidade();
            ContaFavorecido = new clsConta();
            Credito = new clsCredito();

            Controle = segmento.Controle;
            Servico = segmento.Servico;
            Favorecido = segmento.Favorecido;
            ContaFavorecido = segmento.ContaFavorecido;
            Credito = segmento.Credito;
            NrDocumentoRetorno = segmento.NrDocumentoRetorno;
            Informacao = segmento.Informacao;
            CodigoFinalidadeDOC = segmento.CodigoFinalidadeDOC;
            CodigoFinalidadeTED = segmento.CodigoFinalidadeTED;
            CodigoFinalidadeComplementar = segmento.CodigoFinalidadeComplementar;
            CNAB = segmento.CNAB;
            Aviso = segmento.Aviso;
            Ocorrencia = segmento.Ocorrencia;
        }//FIM - Método construtor


        #region Propriedades da classe clsSegmentoA
        public clsControle Controle
        {
            get { return _Controle; }
            set { _Controle = value; }
        }

        public clsServico Servico
        {
            get { return _Servico; }
            set { _Servico = value; }
        }

        public clsEntidade Favorecido
        {
            get { return _Favorecido; }
            set { _Favorecido = value; }
        }

        public clsConta ContaFavorecido
        {
            get { return _ContaFavorecido; }
            set { _ContaFavorecido = value; }
        }

        /// <summary>
        /// Assigning a different clsCredito replaces the whole set of dates and amounts at once.
        /// Its DataPagamento setter, not this property, does the date conversion.
        /// </summary>
        public clsCredito Credito
        {
            get { return _Credito; }
            set { _Credito = value; }
        }

        public string NrDocumentoRetorno
        {
            get { return _NrDocumentoRetorno; }
            set { _NrDocumentoRetorno = value; }
        }

        public string Informacao
        {
            get { return _Informacao; }
            set { _Informacao = value; }
        }

        public string CodigoFinalidadeDOC
        {
            get { return _CodigoFinalidadeDOC; }
            set { _CodigoFinalidadeDOC = value; }
        }

        public string CodigoFinalidadeTED
        {
            get { return _CodigoFinalidadeTED; }
            set { _CodigoFinalidadeTED = value; }
        }
        public string CodigoFinalidadeComplementar
        {
            get { return _CodigoFinalidadeComplementar; }
            set { _CodigoFinalidadeComplementar = value; }
        }

        public string CNAB
        {
            get { return _CNAB; }
            set { _CNAB = value; }
        }
        public string Aviso
        {
            get { return _Aviso; }
            set { _Aviso = value; }
        }
        public string Ocorrencia
        {
            get { return _Ocorrencia; }
            set { _Ocorrencia = value; }
        }
        #endregion

        /// <summary>
        /// Satisfies System.IDisposable. Because Dispose(bool) is empty, this call only suppresses
        /// the finalizer.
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
        ~clsSegmentoA()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
    }//FIM - Classe
}//FIM - Namespace
