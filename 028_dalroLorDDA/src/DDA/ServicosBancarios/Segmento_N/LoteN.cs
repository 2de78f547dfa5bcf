/*
 * Groups a batch header, its list of ListaN entries and a batch trailer. The parameterized
 * constructors first create empty parts and then replace them with the given references, so
 * nothing is copied. A LoteN built from another shares its header, its trailer and the same
 * Transacoes list, so adding an entry to either lot adds it to both.
 */
using System.Collections.Generic;
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;

namespace dalroLor_DDA.DDA.ServicosBancarios.Segmento_N
{
    public class LoteN
    {
        private clsHeaderDoLote _headerLote = new clsHeaderDoLote();
        public clsHeaderDoLote HeaderLote
        {
            get { return _headerLote; }
            set { _headerLote = value; }
        }

        private List<ListaN> _Transacoes = new List<ListaN>();
        public List<ListaN> Transacoes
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
        public LoteN()
        {
            HeaderLote = new clsHeaderDoLote();
            Transacoes = new List<ListaN>();
            TrailerLote = new clsTrailerDoLote();
        }

        public LoteN(clsHeaderDoLote header, List<ListaN> lista, clsTrailerDoLote trailer)
        {
            HeaderLote = new clsHeaderDoLote();
            Transacoes = new List<ListaN>();
            TrailerLote = new clsTrailerDoLote();

            HeaderLote = header;
            // A null lista is stored as it is, which leaves Transacoes null.
            Transacoes = lista;
            TrailerLote = trailer;
        }

        public LoteN(LoteN lote)
        {
            HeaderLote = new clsHeaderDoLote();
            Transacoes = new List<ListaN>();
            TrailerLote = new clsTrailerDoLote();

            HeaderLote = lote.HeaderLote;
            Transacoes = lote.Transacoes;
            TrailerLote = lote.TrailerLote;
        }
    }
}
