using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Informações necessárias para cancelar uma nota fiscal
    /// </summary>
    public class NFECancelar
    {
        /// <summary>
        /// Chave de acesso da NFe a ser cancelada
        /// </summary>
        public string ChaveNfe { get; set; }
    }
}
