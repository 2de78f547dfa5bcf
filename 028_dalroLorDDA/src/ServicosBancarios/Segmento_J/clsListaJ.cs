/*
 * Pairs one clsSegmentoJ transaction with one clsSegmentoJ52 complement, the entry type that
 * clsLoteJ keeps in its list. The field initializers already create both values; each constructor
 * creates them again and then, except the default one, replaces them with its arguments.
 */
using dalroLor_DDA.ServicosBancarios.Segmento_J52;
using System;

namespace dalroLor_DDA.ServicosBancarios.Segmento_J
{
    public class clsListaJ
    {
        private clsSegmentoJ _Transacao = new clsSegmentoJ();
        public clsSegmentoJ Transacao
        {
            get { return _Transacao; }
            set { _Transacao = value; }
        }

        private dalroLor_DDA.ServicosBancarios.Segmento_J52.clsSegmentoJ52 _Complemento = new dalroLor_DDA.ServicosBancarios.Segmento_J52.clsSegmentoJ52();
        public dalroLor_DDA.ServicosBancarios.Segmento_J52.clsSegmentoJ52 Complemento
        {
            get { return _Complemento; }
            set { _Complemento = value; }
        }

        #region Construtor
        public clsListaJ()
        {
            Transacao = new clsSegmentoJ();
            Complemento = new clsSegmentoJ52();
        }

        /// <summary>
        /// Complemento is not touched here, so it keeps the clsSegmentoJ52 from its field
        /// initializer; a null segJ leaves Transacao null.
        /// </summary>
        public clsListaJ(clsSegmentoJ segJ)
        {
            Transacao = new clsSegmentoJ();
            Transacao = segJ;
        }

        public clsListaJ(clsSegmentoJ segJ, clsSegmentoJ52 segJ52)
        {
            Transacao = new clsSegmentoJ();
            Complemento = new clsSegmentoJ52();
            Transacao = segJ;
            Complemento = segJ52;
        }

        /// <summary>
        /// lista must be non-null; its two values are taken by assignment, so the objects built on
        /// the two lines before are discarded.
        /// </summary>
        public clsListaJ(clsListaJ lista)
        {
            Transacao = new clsSegmentoJ();
            Complemento = new clsSegmentoJ52();
            Transacao = lista.Transacao;
            Complemento = lista.Complemento;
        }
        #endregion

        /// <summary>
        /// The class declares no IDisposable and Dispose(bool) is empty, so this only suppresses
        /// finalization.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsListaJ()
        {
            Dispose(false);
        }
    }
}
