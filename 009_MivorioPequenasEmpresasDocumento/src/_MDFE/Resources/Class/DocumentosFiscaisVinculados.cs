/*
 * Wraps the MunicipioDescarga entries of a document; the constructor creates the list empty, so
 * callers can append without a null check.
 */
using System.Collections.Generic;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class
{
    public class DocumentosFiscaisVinculados
    {
        public DocumentosFiscaisVinculados()
        {
            MunicipiosDescarga = new List<MunicipioDescarga>();
        }

        public List<MunicipioDescarga> MunicipiosDescarga { get; set; }
    }
}
