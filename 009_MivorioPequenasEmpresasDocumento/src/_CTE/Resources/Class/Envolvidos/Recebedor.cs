using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #621
    /// </summary>
    public class Recebedor : Pessoa
    {
        /// <summary>
        /// Informações de Endereço do Recebedor da Carga.
        /// </summary>
        public Endereco Endereco { get; set; }
        
        /// <summary>
        /// Informações do Municipio do Recebedor da carga.
        /// </summary>
        public Municipio Municipio { get; set; }
        
        /// <summary>
        /// Endereco and Municipio start as null.
        /// </summary>
        public Recebedor()
        {
          
        }

    }
}
