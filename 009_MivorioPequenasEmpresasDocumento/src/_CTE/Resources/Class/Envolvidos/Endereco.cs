using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #98 Contém Endereço do CT-e.
    /// </summary>
    public class Endereco : EnderecoBasico
    {
        /// <summary>
        /// Informações País do CT-e.
        /// </summary>
        public Pais Pais { get; set; }

        /// <summary>
        /// Informações do Municipio do CT-e.
        /// </summary>
        public MunicipioUF Municipio { get; set; }
    }
}
