using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #461
    /// </summary>
    public class Destinatario : Pessoa
    {
        /// <summary>
        /// Inscrição SUFRAMA.
        /// </summary>
        public string SUFRAMA { get; set; }
        
        /// <summary>
        /// Informações de Endereço de Entrega Informar somente se for diferente do endereço do Cadastro.
        /// </summary>
        public LocalColetaEntrega LocalEntrega { get; set; }
        
        /// <summary>
        /// Informações do Endereço do Destinatário.
        /// </summary>
        public Endereco Endereco { get; set; }

        /// <summary>
        /// LocalEntrega is given only when it differs from the registered address.
        /// </summary>
        public Destinatario()
        {
          
        }
    }
}
