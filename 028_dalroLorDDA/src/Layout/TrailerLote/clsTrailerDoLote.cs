/*
 * Represents a batch trailer as a control block and a clsTotalLote, plus a debit-notice number, a
 * zero-filled count field, a CNAB string and an occurrence code. The constructors set only
 * Controle and TotalDoLote. The other four members are assigned through their properties.
 */
using dalroLor_DDA.Layout.ControleServico;
using System;

namespace dalroLor_DDA.Layout.TrailerLote
{
    public class clsTrailerDoLote
    {
        #region Atributos da classe clsTrailerDoLote
        private clsControle _Controle;
        private clsTotalLote _TotalDoLote;
        private int _NrAvisoDebito;
        private int _Zeros;
        private String _Cnab = "";
        /// <summary>
        /// No initializer, so Ocorrencia is null until set, unlike CNAB, which starts empty.
        /// </summary>
        private String _Ocorrencia;
        #endregion

        #region Metodos da classe clsTrailerDoLote
        public clsTrailerDoLote()
        {
            Controle = new clsControle();
            TotalDoLote = new clsTotalLote();
        }

        /// <summary>
        /// Adopts the given objects by reference. NrAvisoDebito and Zeros stay 0, CNAB stays empty
        /// and Ocorrencia stays null.
        /// </summary>
        public clsTrailerDoLote(clsControle controle, clsTotalLote total)
        {
            Controle = new clsControle();
            TotalDoLote = new clsTotalLote();

            Controle = controle;
            TotalDoLote = total;
        }//FIM - Metodo construtor
        #endregion

        /// <summary>
        /// Copies only the two object references, which are then shared with trailer.
        /// NrAvisoDebito, Zeros, CNAB and Ocorrencia are not taken from trailer and keep their
        /// defaults.
        /// </summary>
        public clsTrailerDoLote(clsTrailerDoLote trailer)
        {
            Controle = new clsControle();
            TotalDoLote = new clsTotalLote();

            Controle = trailer.Controle;
            TotalDoLote = trailer.TotalDoLote;
        }//FIM - Método construtor

        #region Propriedades da classe clsTrailerDoLote

        public clsControle Controle
        {
            get { return _Controle; }
            set { _Controle = value; }
        }

        public clsTotalLote TotalDoLote
        {
            get { return _TotalDoLote; }
            set { _TotalDoLote = value; }
        }

        public int NrAvisoDebito
        {
            get { return _NrAvisoDebito; }
            set { _NrAvisoDebito = value; }
        }

        /// <summary>
        /// CNAB is virtual, so a subclass can supply its own value without using _Cnab.
        /// </summary>
        public virtual String CNAB
        {
            get { return _Cnab; }
            set { _Cnab = value; }
        }
        public int Zeros
        {
            get { return _Zeros; }
            set { _Zeros = value; }
        }
        public String Ocorrencia
        {
            get { return _Ocorrencia; }
            set { _Ocorrencia = value; }
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        // Use C# destructor syntax for finalization code.
        ~clsTrailerDoLote()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        #endregion
    }//FIM - Classe
}//FIM - Namespace
