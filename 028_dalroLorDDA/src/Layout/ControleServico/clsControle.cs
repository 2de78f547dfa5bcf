/*
 * Holds the control fields of a record: a bank number, batch and record counters, and a CNAB
 * string, each starting empty or zero.
 */
using System;

namespace dalroLor_DDA.Layout.ControleServico
{
    public class clsControle
    {
        private string _NrBanco = "";
        private int _Lote = 0;
        private int _Registro = 0;
        private string _CNAB = "";
        public clsControle()
        {
        }

        /// <summary>
        /// With no arguments the parameterless constructor is chosen instead. Neither constructor
        /// sets CNAB, so it is assigned only through its property.
        /// </summary>
        public clsControle(string nrbanco = "", int lote = 0, int registro = 0)
        {
            this.NrBanco = nrbanco;
            this.Lote = lote;
            this.Registro = registro;
        }

        /// <summary>
        /// Copies the bank number, batch and record; CNAB keeps its empty default.
        /// </summary>
        public clsControle(clsControle controle)
        {
            this.NrBanco = controle.NrBanco;
            this.Lote = controle.Lote;
            this.Registro = controle.Registro;
        }

        public string NrBanco
        { get { return _NrBanco; } set { _NrBanco = value; } }
        public int Lote
        { get { return _Lote; } set { _Lote = value; } }
        public int Registro
        { get { return _Registro; } set { _Registro = value; } }
        public string CNAB { get => _CNAB; set => _CNAB = value; }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// An empty hook for subclasses. disposing is true when called from Dispose and false when
        /// called from the finalizer.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsControle()
        {
            this.Dispose(false);
        }

    }
}
