using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Informações sobre o Local de entrega
    /// </summary>
    public class LocalEntregaRetirada
    {
        /// <summary>
        /// CNPJ, do contribuinte onde deverá ser realizado a entrega
        /// </summary>
        public string CNPJCPF { get; set; }

        /// <summary>
        /// Endereço do Local de Entrega
        /// </summary>
        public Endereco Endereco { get; set; }
    }
}
