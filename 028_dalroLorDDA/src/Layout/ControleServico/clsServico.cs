/*
 * Holds the service fields of a record: record number, segment, movement type and movement code,
 * filled by a constructor, by a copy or through the properties.
 */
using System;

namespace dalroLor_DDA.Layout.ControleServico
{
    public class clsServico
    {
        /// <summary>
        /// These fields have no initializers, so after the parameterless constructor Segmento is
        /// null while the three numbers are zero.
        /// </summary>
        private int _NrRegistro;
        private string _Segmento;
        private int _TipoMovimento;
        private int _CodigoMovimento;


        public clsServico()
        {
        }

        /// <summary>
        /// The record number is required. An omitted segment becomes an empty string, whereas the
        /// parameterless path leaves it null.
        /// </summary>
        public clsServico(int nrregistro, string segmento = "", int tipomovimento = 0, int codigomovimento = 0)
        {
            this.NrRegistro = nrregistro;
            this.Segmento = segmento;
            this.TipoMovimento = tipomovimento;
            this.CodigoMovimento = codigomovimento;

        }

        /// <summary>
        /// Copies all four values from the source, field by field.
        /// </summary>
        public clsServico(clsServico servico)
        {
            this.NrRegistro = servico.NrRegistro;
            this.Segmento = servico.Segmento;
            this.TipoMovimento = servico.TipoMovimento;
            this.CodigoMovimento = servico.CodigoMovimento;
        }

        public string Segmento
        { get { return _Segmento; } set { _Segmento = value; } }
        public int TipoMovimento
        { get { return _TipoMovimento; } set { _TipoMovimento = value; } }
        public int NrRegistro
        { get { return _NrRegistro; } set { _NrRegistro = value; } }
        public int CodigoMovimento
        { get { return _CodigoMovimento; } set { _CodigoMovimento = value; } }

        /// <summary>
        /// Calls Dispose(true), then GC.SuppressFinalize, which stops the finalizer's
        /// Dispose(false) from running later.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
        }

        ~clsServico()
        {
            this.Dispose(false);
        }
    }

}
