using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class.Abstract;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos
{
    /// <summary>
    /// #163
    /// </summary>
    public class Remetente : Pessoa
    {
        /// <summary>
        /// Dados do endereço do Remetente.
        /// </summary>
        public Endereco Endereco { get; set; }

        /// <summary>
        /// Municipality of the sender, held apart from Endereco.
        /// </summary>
        public Municipio Municipio { get; set; }

        /// <summary>
        /// #829 Dados do local de Coleta, Informar somente se o Remetente não é o dono da mercadoria.
        /// </summary>
        public LocalColetaEntrega LocalColeta { get; set; }

        /// <summary>
        /// LocalColeta is given only when the sender does not own the goods.
        /// </summary>
        public Remetente()
        {

        }

    }
}
