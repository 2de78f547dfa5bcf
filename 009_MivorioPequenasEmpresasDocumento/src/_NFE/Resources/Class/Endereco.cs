using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Classe para informar os dados de Endereço
    /// </summary>
    public class Endereco : EnderecoBasico
    {
        /// <summary>
        /// Dados do Município
        /// </summary>
        public MunicipioUF Municipio { get; set; }

        /// <summary>
        /// Country of the address; Endereco adds municipality and country to the fields inherited
        /// from EnderecoBasico.
        /// </summary>
        public Pais Pais { get; set; }
    }
}
