using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class
{
    /// <summary>Município com a sua unidade federativa.</summary>
    public class MunicipioUF : Municipio
    {
        public UnidadeFederativa UF { get; set; }
    }
}
