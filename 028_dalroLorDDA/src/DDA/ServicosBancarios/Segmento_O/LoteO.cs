/*
 * Holds one batch of O segments: a header, a list of ListaO entries and a trailer. Default
 * construction gives empty parts. The other constructors build empty parts and then overwrite them
 * with the given references, so nothing is copied.
 */
using System.Collections.Generic;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_O
{
    public class LoteO
    {
        private clsHeaderDoLote _headerLote = new clsHeaderDoLote();
        public clsHeaderDoLote HeaderLote
        {
            get { return _headerLote; }
            set { _headerLote = value; }
        }

        private List<ListaO> _Transacoes = new List<ListaO>();
        public List<ListaO> Transacoes
        {
            get { return _Transacoes; }
            set { _Transacoes = value; }
        }
        
        private clsTrailerDoLote _trailerLote = new clsTrailerDoLote();
        public clsTrailerDoLote TrailerLote
        {
            get { return _trailerLote; }
            set { _trailerLote = value; }
        }
        public LoteO()
        {
            this.HeaderLote = new clsHeaderDoLote();
            this.Transacoes = new List<ListaO>();
            this.TrailerLote = new clsTrailerDoLote();
        }

        public LoteO(clsHeaderDoLote header, List<ListaO> lista, clsTrailerDoLote trailer)
        {
            this.HeaderLote = new clsHeaderDoLote();
            this.Transacoes = new List<ListaO>();
            this.TrailerLote = new clsTrailerDoLote();

            this.HeaderLote = header;
            // A null lista is stored as null.
            this.Transacoes = lista;
            this.TrailerLote = trailer;
        }

        /// <summary>
        /// The new lot shares its header, trailer and Transacoes list with lote, so adding or
        /// removing an entry in one lot changes the other. A null lote throws
        /// NullReferenceException.
        /// </summary>
        public LoteO(LoteO lote)
        {
            this.HeaderLote = new clsHeaderDoLote();
            this.Transacoes = new List<ListaO>();
            this.TrailerLote = new clsTrailerDoLote();

            this.HeaderLote = lote.HeaderLote;
            this.Transacoes = lote.Transacoes;
            this.TrailerLote = lote.TrailerLote;
        }
    }
}
