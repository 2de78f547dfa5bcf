using System.Collections.Generic;

using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Extensions;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    /// <summary>
    /// Informações necessárias para realizar a transmissão de NFe/NFCe
    /// </summary>
    public class NFETransmitir
    {
        /// <summary>
        /// Busca informações sobre a identificação do documento fiscal
        /// </summary>
        public Identificacao Identificacao { get; set; }

        /// <summary>
        /// Busca informações sobre o emissor da nota
        /// </summary>
        public Emitente Emitente { get; set; }

        /// <summary>
        /// Busca informações sobre o destinatário da nota
        /// </summary>
        public Destinatario Destinatario { get; set; }

        /// <summary>
        /// Busca informações sobre o local de retirada da nota
        /// </summary>
        public LocalEntregaRetirada LocalRetirada { get; set; }

        /// <summary>
        /// Busca informações sobre o local de entrega da nota
        /// </summary>
        public LocalEntregaRetirada LocalEntrega { get; set; }

        /// <summary>
        /// Lista de Produtos da Nota
        /// </summary>
        public List<Produto> Produto { get; set; }

        /// <summary>
        /// Busca informações sobre o total da nota
        /// </summary>
        public TotalNotaFiscal TotalNotaFiscal { get; set; }

        /// <summary>
        /// Busca informações sobre os transportadores
        /// </summary>
        public Transporte TransporteInformacoes { get; set; }

        /// <summary>
        /// Inicializa as varaiveis necessárias
        /// </summary>
        public NFETransmitir()
        {
            // Only the product list is created here; Identificacao, Emitente, Destinatario,
            // LocalRetirada, LocalEntrega, TotalNotaFiscal and TransporteInformacoes stay null
            // until assigned, so code reading them must check for null or set them first. An empty
            // list means the note has no items.
            this.Produto = new List<Produto>();
        }
    }
}
