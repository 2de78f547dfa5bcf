/*
 * Groups one batch: a header, a list of clsListaA entries and a trailer. The parameterized
 * constructor keeps the caller's header, list and trailer by reference, so adding to that list
 * afterwards also adds to Transacoes. Nothing in this class derives the trailer totals from the
 * entries; they change only when set on trailerLote.
 */
using System;
using System.Collections.Generic;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;


namespace dalroLor_DDA.ServicosBancarios.Segmento_A
{
    public class clsLoteA
    {
        #region Atributos da classe clsLoteA
        private clsHeaderDoLote _headerLote = new clsHeaderDoLote();
        /// <summary>
        /// Starts as an empty list, so Transacoes is not null unless a caller assigns null.
        /// </summary>
        private List<clsListaA> _Transacoes = new List<clsListaA>();
        private clsTrailerDoLote _trailerLote = new clsTrailerDoLote();
        #endregion

        #region Metodos da classe clsLoteA
        public clsLoteA()
        {
            headerLote = new clsHeaderDoLote();
            Transacoes = new List<clsListaA>();
            trailerLote = new clsTrailerDoLote();
        }//FIM - Metodo construtor - SEM PARAMETRO

        //Metodo construtor - COM PARAMETROS
        public clsLoteA(clsHeaderDoLote header, List<clsListaA> lista, clsTrailerDoLote trailer)
        {
            // The three new objects are replaced straight after by the arguments, so a null
            // argument leaves that member null.
            headerLote = new clsHeaderDoLote();
            Transacoes = new List<clsListaA>();
            trailerLote = new clsTrailerDoLote();

            headerLote = header;
            Transacoes = lista;
            trailerLote = trailer;
        }//FIM - Metodo construtor - COM PARAMETROS

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        // Use C# destructor syntax for finalization code.
        ~clsLoteA()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        #endregion

        #region Propriedades da classe clsLoteA
        public clsHeaderDoLote headerLote
        {
            get { return _headerLote; }
            set { _headerLote = value; }
        }

        public List<clsListaA> Transacoes
        {
            get { return _Transacoes; }
            set { _Transacoes = value; }
        }

        public clsTrailerDoLote trailerLote
        {
            get { return _trailerLote; }
            set { _trailerLote = value; }
        }
        #endregion
    }//FIM - Classe
}//FIM - Namespace
