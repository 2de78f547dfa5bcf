/*
 * Holds a batch trailer's totals: a record count, a total value as a double and a currency
 * quantity, all starting at 0. clsTrailerDoLote carries one as TotalDoLote.
 */
using System;

namespace dalroLor_DDA.Layout.TrailerLote
{
    public class clsTotalLote
    {
        #region Atributos da classe clsTotalLote
        private int _QtdRegistros = 0;
        /// <summary>
        /// A double holds binary fractions, so adding 0.10 ten times can give 0.9999999999999999
        /// rather than 1.0. This class does no rounding.
        /// </summary>
        private double _ValorTotal = 0;
        private int _QtdMoeda = 0;
        #endregion

        #region Metodos da classe clsTotalLote

        public clsTotalLote() { }

        public clsTotalLote(int qtdRegistros = 0, double valorTotal = 0.0, int qtdMoeda = 0)
        {
            QtdRegistros = qtdRegistros;
            ValorTotal = valorTotal;
            QtdMoeda = qtdMoeda;
        }//FIM - Métofo construtor
        #endregion
        /// <summary>
        /// All three values are value types, so the new total is fully independent of the source.
        /// </summary>
        public clsTotalLote(clsTotalLote total)
        {
            QtdRegistros = total.QtdRegistros;
            ValorTotal = total.ValorTotal;
            QtdMoeda = total.QtdMoeda;
        }//FIM - Método construtor

        #region Propriedades da classe clsTotalLote
        public int QtdRegistros
        {
            get { return _QtdRegistros; }
            set { _QtdRegistros = value; }
        }

        public double ValorTotal
        {
            get { return _ValorTotal; }
            set { _ValorTotal = value; }
        }

        public int QtdMoeda
        {
            get { return _QtdMoeda; }
            set { _QtdMoeda = value; }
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
        ~clsTotalLote()
        {
            // Simply call Dispose(false).
            Dispose(false);
        }
        #endregion
    }//FIM - Classe
}//FIM - Namespace
