/*
 * Holds a bank's number, upper-cased name and ISPB code, filled from a clsBancosBacen lookup, from
 * plain arguments or from another clsBanco. Only the single-string constructor performs the
 * lookup, and it disposes the helper before returning, whether the lookup succeeded or failed.
 */
using System;
using dalroLor_DDA.Utilidades;

namespace dalroLor_DDA.ContaBancaria
{
    public class clsBanco
    {
        #region Variáveis

        private clsUtils util = new clsUtils();

        private string _NrBanco = "";
        public string NrBanco
        {
            get { return _NrBanco; }
            set { _NrBanco = value; }
        }

        private string _NomeBanco = "";
        public string NomeBanco
        {
            get { return _NomeBanco; }
            // Upper-cases every name on assignment, so a null name throws NullReferenceException
            // here, including when a constructor assigns it.
            set { _NomeBanco = value.ToUpper(); }
        }

        private string _CodigoISPB = "";
        public string CodigoISPB
        {
            get { return _CodigoISPB; }
            set { _CodigoISPB = value; }
        }

        private dalroLor_DDA.ContaBancaria.clsBancosBacen bncBacen;

        #endregion

        #region Construtores

        public clsBanco()
        { 
        
        }

        /// <summary>
        /// A call with exactly one string argument binds here, not to the three-optional-parameter
        /// constructor, because C# prefers the overload that needs no defaults filled in; new
        /// clsBanco("001") runs the lookup.
        /// </summary>
        public clsBanco(string nrbanco)
        {
            bncBacen = new clsBancosBacen();

            try
            {
                bncBacen.setBanco(nrbanco);
                this.NrBanco = bncBacen.NrBanco;
                this.NomeBanco = bncBacen.NomeBanco;
                this.CodigoISPB = bncBacen.CodigoISPB;
            }
            catch (Exception Exc)
            {
                // The caller receives the message text prefixed with "Erro: ".
                throw new Exception("Erro: " + Exc.Message);
            }
            finally
            {
                bncBacen.Dispose();
            }
        }

        public clsBanco(string nrBanco = "", string nomeBanco = "", string codigoispb = "")
        {
            this.NrBanco = nrBanco;
            this.NomeBanco = nomeBanco;
            this.CodigoISPB = codigoispb;
        }

        public clsBanco(clsBanco banco)
        {
            try
            {
                this.NrBanco = banco.NrBanco;
                this.NomeBanco = banco.NomeBanco;
                this.CodigoISPB = banco.CodigoISPB;
            }
            catch (Exception Exc)
            {
                throw new Exception("Erro ao instanciar a classe via objeto Banco.", Exc);
            }
        }

        #endregion

        #region Destrutor

        ~clsBanco()
        { 
        }

        #endregion
    }
}
