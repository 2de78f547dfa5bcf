/*
 * Groups one file's header, A batch, J batch and trailer as four settable parts, each starting as
 * a new empty instance. The Dispose methods follow the dispose pattern, but Dispose(bool) does no
 * cleanup.
 */
using System;
using dalroLor_DDA.Layout.HeaderArquivo;
using dalroLor_DDA.Layout.TrailerArquivo;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using dalroLor_DDA.ServicosBancarios.Segmento_J;



namespace dalroLor_DDA.Arquivo
{
    public class clsArquivo
    {
        /// <summary>
        /// Each field gets a fresh instance here and again in either constructor, so a property
        /// returns null only after a caller assigns null.
        /// </summary>
        private clsHeaderDoArquivo _headerArquivo = new clsHeaderDoArquivo();
        private clsLoteA _LoteA = new clsLoteA();
        private clsLoteJ _LoteJ = new clsLoteJ();
        private clsTrailerDoArquivo _trailerArquivo = new clsTrailerDoArquivo();

        public clsHeaderDoArquivo headerArquivo
        {
            get => this._headerArquivo;
            set => this._headerArquivo = value;
        }
        public clsLoteA LoteA
        {
            get => this._LoteA;
            set => this._LoteA = value;
        }
        public clsLoteJ LoteJ
        {
            get => this._LoteJ;
            set => this._LoteJ = value;
        }
        public clsTrailerDoArquivo trailerArquivo
        {
            get => this._trailerArquivo;
            set => this._trailerArquivo = value;
        }

        public clsArquivo()
        {
            headerArquivo = new clsHeaderDoArquivo();
            LoteA = new clsLoteA();
            LoteJ = new clsLoteJ();
            trailerArquivo = new clsTrailerDoArquivo();
        }
        /// <summary>
        /// The fresh instances made first are replaced at once by the arguments, so each argument
        /// is stored as given and a null argument leaves that part null.
        /// </summary>
        public clsArquivo(clsHeaderDoArquivo ha, clsLoteA la, clsLoteJ lj, clsTrailerDoArquivo tr)
        {
       
            headerArquivo = new clsHeaderDoArquivo();
            LoteA = new clsLoteA();
            LoteJ = new clsLoteJ();
            trailerArquivo = new clsTrailerDoArquivo();
            headerArquivo = ha;
            LoteA = la;
            LoteJ = lj;
            trailerArquivo = tr;
        }        
        public void Dispose()
        {
            // Suppressing finalization after Dispose(true) stops the finalizer from also running
            // Dispose(false) for this object.
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Empty hook: disposing is true when called from Dispose and false when called from the
        /// finalizer, so an override must touch only unmanaged state when it is false.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsArquivo()
        {
            Dispose(false);
        }
    }
}
