/*
 * Models a file trailer record as a control block, a clsTotalArquivo with the file counters, and a
 * CNAB string. The parameterized and copying constructors adopt the given objects. Counts updated
 * on a shared clsTotalArquivo therefore show up in every trailer that holds it.
 */
using System;
using dalroLor_DDA.Layout.ControleServico;

namespace dalroLor_DDA.Layout.TrailerArquivo
{
    public class clsTrailerDoArquivo
    {
        #region Atributos da classe clsTrailerDoArquivo
        private String _Cnab = "";
        private clsControle _Controle;
        private clsTotalArquivo _TotalArquivo;
        #endregion

        #region Metodos da classe clsTrailerDoArquivo
        public clsTrailerDoArquivo()
        {
            Controle = new clsControle();
            TotalArquivo = new clsTotalArquivo();
        }

        /// <summary>
        /// cnab defaults to empty, so omitting it gives the same CNAB as the parameterless
        /// constructor. A null controle or totalArquivo is stored as null.
        /// </summary>
        public clsTrailerDoArquivo(clsControle controle, clsTotalArquivo totalArquivo, string cnab = "")
        {
            Controle = new clsControle();
            TotalArquivo = new clsTotalArquivo();

            Controle = controle;
            TotalArquivo = totalArquivo;
            CNAB = cnab;
        }//FIM - Metodo construtor
        #endregion
        /// <summary>
        /// Shallow copy of all three values. Controle and TotalArquivo are the same objects as in
        /// trailer, while CNAB is an immutable string and needs no copy.
        /// </summary>
        public clsTrailerDoArquivo(clsTrailerDoArquivo trailer)
        {
            Controle = new clsControle();
            TotalArquivo = new clsTotalArquivo();

            Controle = trailer.Controle;
            TotalArquivo = trailer.TotalArquivo;
            CNAB = trailer.CNAB;
        }//FIM - Método construtor

        #region Propriedades da classe clsTrailerDoArquivo    

        public clsControle Controle
        {
            get { return _Controle; }
            set { _Controle = value; }
        }

        public clsTotalArquivo TotalArquivo
        {
            get { return _TotalArquivo; }
            set { _TotalArquivo = value; }
        }
        public String CNAB
        {
            get { return _Cnab; }
            set { _Cnab = value; }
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
        ~clsTrailerDoArquivo()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        #endregion
    }//FIM - Classe do Trailer de Arquivo
}//FIM - Namespace DDA
