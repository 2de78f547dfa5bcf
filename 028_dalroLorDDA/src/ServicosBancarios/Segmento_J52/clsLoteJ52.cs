using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.ServicosBancarios.Segmento_J;
using dalroLor_DDA.Layout.TrailerLote;
using System;
using System.Collections.Generic;

namespace dalroLor_DDA.ServicosBancarios.Segmento_J52
{
    /// <summary>
    /// A batch of Segment J payments and their J-52 complements, between a batch header and
    /// trailer. The two lists are kept separately, and nothing here pairs a J entry with its J-52.
    /// </summary>
    public class clsLoteJ52
    {
        public clsHeaderDoLote headerLote { get; set; } = new clsHeaderDoLote();

        public clsTrailerDoLote trailerLote { get; set; } = new clsTrailerDoLote();

        public List<clsSegmentoJ> lstTransacao { get; set; } = new List<clsSegmentoJ>();

        public List<clsSegmentoJ52> lstComplemento { get; set; } = new List<clsSegmentoJ52>();

        public clsLoteJ52()
        {
            headerLote = new clsHeaderDoLote();
            lstTransacao = new List<clsSegmentoJ>();
            lstComplemento = new List<clsSegmentoJ52>();
            trailerLote = new clsTrailerDoLote();
        }

        /// <summary>
        /// The arguments are stored as given and shared with the caller. lstComplemento is not set
        /// here and keeps the empty list from its initializer.
        /// </summary>
        public clsLoteJ52(clsHeaderDoLote header, List<clsSegmentoJ> lista, clsTrailerDoLote trailer)
        {
            headerLote = new clsHeaderDoLote();
            lstTransacao = new List<clsSegmentoJ>();
            trailerLote = new clsTrailerDoLote();

            headerLote = header;
            lstTransacao = lista;
            trailerLote = trailer;
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// libera a instância do string na memória e evita erro de referência
        /// </summary>
        /// <param name="disposing"></param>
        protected virtual void Dispose(Boolean disposing)
        {
        }

        /// <summary>
        /// destructor que executa o Dispose
        /// </summary>
        ~clsLoteJ52()
        {
            Dispose(false);
        }
    }
}
