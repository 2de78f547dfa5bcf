using System;
using dalroLor_DDA.ServicosBancarios.Segmento_B;

namespace dalroLor_DDA.ServicosBancarios.Segmento_A
{
    /// <summary>
    /// Pairs one segment A transaction with its segment B complement.
    /// </summary>
    public class clsListaA
    {
        #region Atributos da classe clsListaA
        private clsSegmentoA _Transacao = new clsSegmentoA();
        private clsSegmentoB _Complemento = new clsSegmentoB();
        #endregion

        #region Metodos da classe clsListaA
        public clsListaA()
        {
            Transacao = new clsSegmentoA();
            Complemento = new clsSegmentoB();
        }//FIM - Metodo construtor - SEM PARAMETRO

        //Metodo construtor - COM 1 PARAMETRO
        public clsListaA(clsSegmentoA segA)
        {
            Transacao = new clsSegmentoA();
            // Complemento is not assigned here. It keeps the empty clsSegmentoB from the field
            // initializer, so it is not null after this constructor.
            Transacao = segA;
        }//FIM - Metodo construtor - COM 1 PARAMETRO

        //Metodo construtor - COM 2 PARAMETROS
        public clsListaA(clsSegmentoA segA, clsSegmentoB segB)
        {
            Transacao = new clsSegmentoA();
            Complemento = new clsSegmentoB();

            Transacao = segA;
            Complemento = segB;
        }//FIM - Metodo construtor - COM 2 PARAMETROS


        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        // Use C# destructor syntax for finalization code.
        ~clsListaA()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        /// <summary>
        /// Shallow copy: Transacao and Complemento are shared with lista, not duplicated.
        /// </summary>
        public clsListaA(clsListaA lista)
        {
            Transacao = new clsSegmentoA();
            Complemento = new clsSegmentoB();
            Transacao = lista.Transacao;
            Complemento = lista.Complemento;
        }//FIM - Método construtor

        #endregion

        #region Propriedades da classe clsListaA
        public clsSegmentoA Transacao
        {
            get { return _Transacao; }
            set { _Transacao = value; }
        }//FIM - Propriedade Transacao

        public clsSegmentoB Complemento
        {
            get { return _Complemento; }
            set { _Complemento = value; }
        }//FIM - Propriedade Complemento
        #endregion
    }//FIM - Classe
}//FIM - Namespace
