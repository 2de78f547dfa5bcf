/*
 * Groups a batch header, its list of segment A transactions and a batch trailer; the empty
 * constructor leaves all three null.
 */
using dalroLor_DDA.Layout.HeaderLote;
using dalroLor_DDA.Layout.TrailerLote;
using dalroLor_DDA.ServicosBancarios.Segmento_A;
using System.Collections.Generic;

namespace dalroLor_DDA.Arquivo
{
    public class clsLoteC
    {
        public clsHeaderDoLote headerLote { get; set; }
        public List<clsSegmentoA> lstTransacao { get; set; }
        public clsTrailerDoLote trailerLote { get; set; }

        public clsLoteC()
        {

        }
    }
}
