using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #753
    /// </summary>
    public class Expedidor : Pessoa
    {
        /// <summary>
        /// Informações de Endereço do Expedidor da Carga.
        /// </summary>
        public Endereco Endereco { get; set; }

        /// <summary>
        /// Endereco starts as null.
        /// </summary>
        public Expedidor()
        {
            
        }
    }
}
