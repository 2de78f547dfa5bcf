/*
 * Holds the three counters of a file trailer (batches, records and reconciliation accounts) plus a
 * CNAB string. clsTrailerDoArquivo carries one as its TotalArquivo.
 */
using System;

namespace dalroLor_DDA.Layout.TrailerArquivo
{
    public class clsTotalArquivo
    {
        private String _CNAB = "";
        #region Atributos da classe clsTotalArquivo
        private int _QtdLotes;
        private int _QtdRegistros;
        private int _QtdContasConciliacao;
        #endregion

        #region Metodos da classe clsTotalArquivo
        /// <summary>
        /// A plain new clsTotalArquivo() binds here rather than to the optional-argument
        /// constructor, because C# prefers the overload that needs no omitted defaults. The
        /// counters stay 0 and CNAB stays empty.
        /// </summary>
        public clsTotalArquivo() { }

        public clsTotalArquivo(int qtdLotes = 0, int qtdRegistros = 0, int qtdContasConciliacao = 0)
        {
            QtdLotes = qtdLotes;
            QtdRegistros = qtdRegistros;
            QtdContasConciliacao= qtdContasConciliacao;
        }//FIM - Métofo construtor
        #endregion
        /// <summary>
        /// Copies the three counters by value. CNAB is not read from total, so the copy keeps the
        /// empty string. A null total throws NullReferenceException.
        /// </summary>
        public clsTotalArquivo(clsTotalArquivo total)
        {
            QtdLotes = total.QtdLotes;
            QtdRegistros = total.QtdRegistros;
            QtdContasConciliacao = total.QtdContasConciliacao;
        }//FIM - Método construtor

        #region Propriedades da classe clsTotalArquivo
        public int QtdLotes
        {
            get { return _QtdLotes; }
            set { _QtdLotes = value; }
        }

        public int QtdRegistros
        {
            get { return _QtdRegistros; }
            set { _QtdRegistros = value; }
        }

        public int QtdContasConciliacao
        {
            get { return _QtdContasConciliacao; }
            set { _QtdContasConciliacao = value; }
        }

        public String CNAB
        {
            get { return _CNAB; }
            set { _CNAB = value; }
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
        ~clsTotalArquivo()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        #endregion
    }//FIM - Classe
}//FIM - Namespace
