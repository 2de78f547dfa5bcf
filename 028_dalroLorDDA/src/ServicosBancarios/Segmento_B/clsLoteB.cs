using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;
using System;
using System.Collections.Generic;

namespace dalroLor_DDA.ServicosBancarios.Segmento_B
{
    /// <summary>
    /// A batch of Segment B entries enclosed by a batch header and a batch trailer.
    /// </summary>
    public class clsLoteB
    {
        /// <summary> headerLote - detalheLote - trailerLote
        /// Todo lote contém procedimentos de controle que
        /// obrigatoriamente devem estar representados
        /// graficamente no arquivo, através de configurações.
        /// O header e trailer do arquivo, e header e trailer de lote
        /// representam o agrupamento de controle do arquivo e lote, respectivamente.
        /// Estes registros se prestam também para identificar
        /// o início e fim de um lote em sua totalidade, criando
        /// uma estrutura no arquivo que representa estes agrupamentos
       /// </summary>
        private clsHeaderDoLote _headerLote = new clsHeaderDoLote();
        public clsHeaderDoLote headerLote
        {
            set { _headerLote = value; }
            get { return _headerLote; }
        }

        private List<clsSegmentoB> _lstTransacao = new List<clsSegmentoB>();
        public List<clsSegmentoB> lstTransacao
        {
            set { _lstTransacao = value; }
            get { return _lstTransacao; }
        }

        private clsTrailerDoLote _trailerLote = new clsTrailerDoLote();
        public clsTrailerDoLote trailerLote
        {
            set { _trailerLote = value; }
            get { return _trailerLote; }
        }

        public clsLoteB()
        {
            headerLote = new clsHeaderDoLote();
            lstTransacao = new List<clsSegmentoB>();
            trailerLote = new clsTrailerDoLote();
        }

        /// <summary>
        /// The arguments replace the fresh instances as given, so a null list leaves lstTransacao
        /// null.
        /// </summary>
        public clsLoteB(clsHeaderDoLote header, List<clsSegmentoB> lista, clsTrailerDoLote trailer)
        {
            headerLote = new clsHeaderDoLote();
            lstTransacao = new List<clsSegmentoB>();
            trailerLote = new clsTrailerDoLote();

            headerLote = header;
            lstTransacao = lista;
            trailerLote = trailer;
        }

        /// <summary>
        /// The header, trailer and the list itself are shared with the source. An entry added to
        /// one batch's list therefore appears in the other batch too.
        /// </summary>
        public clsLoteB(clsLoteB lote)
        {
            headerLote = new clsHeaderDoLote();
            lstTransacao = new List<clsSegmentoB>();
            trailerLote = new clsTrailerDoLote();

            headerLote = lote.headerLote;
            lstTransacao = lote.lstTransacao;
            trailerLote = lote.trailerLote;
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
        ~clsLoteB()
        {
            Dispose(false);
        }
    }
}
