using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Envolvidos;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Coletas
{
    /// <summary>
    /// Alternate pickup or delivery place. CNPJCPF holds either a CNPJ or a CPF number in one
    /// string.
    /// </summary>
    public class LocalColetaEntrega
    {
        /// <summary>
        /// Preencher com CNPJ ou CPF Número da inscrição no CNPJ/CPF do Endereço de Entrega do Produto.
        /// </summary>
        public string CNPJCPF { get; set; }

        /// <summary>
        /// Razão Social ou Nome do endereço de entrega do Produto.
        /// </summary>
        public string NomeRazaoSocial { get; set; }
        /// <summary>
        /// Endereço da Entrega do Pedido caso seja diferente do Cadastro do Participante no sistema.
        /// </summary>
        public Endereco Endereco { get; set; }
    }
}
