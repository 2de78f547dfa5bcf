/*
 * Holds one batch: a header, a list of clsListaJ entries and a trailer. Field initializers and the
 * default constructor both create fresh parts, so a default-constructed lot has no null members.
 * The other constructors build defaults and then replace them with the objects they are given.
 */
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using System;
using System.Collections.Generic;

namespace dalroLor_DDA.ServicosBancarios.Segmento_J
{
    public class clsLoteJ
    {
        private clsHeaderDoLote _headerLote = new clsHeaderDoLote();
        private List<clsListaJ> _Transacoes = new List<clsListaJ>();
        private clsTrailerDoLote _trailerLote = new clsTrailerDoLote();

        public clsHeaderDoLote headerLote
        {
            get { return _headerLote; }
            set { _headerLote = value; }
        }

        public List<clsListaJ> Transacoes
        {
            get { return _Transacoes; }
            set { _Transacoes = value; }
        }

        public clsTrailerDoLote trailerLote
        {
            get { return _trailerLote; }
            set { _trailerLote = value; }
        }
        
        #region Construtor
        public clsLoteJ()
        {
            headerLote = new clsHeaderDoLote();
            Transacoes = new List<clsListaJ>();
            trailerLote = new clsTrailerDoLote();
        }

        /// <summary>
        /// The caller's list instance itself is stored, so later Add or Remove calls on it change
        /// this lot as well; null arguments are stored as null.
        /// </summary>
        public clsLoteJ(clsHeaderDoLote header, List<clsListaJ> lista, clsTrailerDoLote trailer)
        {
            headerLote = new clsHeaderDoLote();
            Transacoes = new List<clsListaJ>();
            trailerLote = new clsTrailerDoLote();
            headerLote = header;
            Transacoes = lista;
            trailerLote = trailer;
        }

        /// <summary>
        /// lote must be non-null; both lots end up holding the same List&lt;clsListaJ&gt; instance,
        /// so entries added through either one appear in the other, and the header and trailer are
        /// assigned as they are.
        /// </summary>
        public clsLoteJ(clsLoteJ lote)
        {
            headerLote = new clsHeaderDoLote();
            Transacoes = new List<clsListaJ>();
            trailerLote = new clsTrailerDoLote();
            headerLote = lote.headerLote;
            Transacoes = lote.Transacoes;
            trailerLote = lote.trailerLote;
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

        ~clsLoteJ()
        {
            Dispose(false);
        }
    }
}
