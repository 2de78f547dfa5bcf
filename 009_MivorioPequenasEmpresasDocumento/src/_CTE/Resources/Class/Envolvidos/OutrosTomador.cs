using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #633
    /// </summary>
    public class OutrosTomador : Pessoa
    {
        /// <summary>
        /// Informações do Endereço do Tomador.
        /// </summary>
        public Endereco Endereco { get; set; }
        /// <summary>
        /// Endereco starts as null.
        /// </summary>
        public OutrosTomador()
        {
       
        }
    }
}
