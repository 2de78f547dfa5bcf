/*
 * Holds the transport-mode data; the only mode here is the road one, InformacoesModalRodoviario,
 * null until assigned.
 */
namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Informacoes
{
    public class InformacoesModal
    {
        /// <summary>
        /// Informações do Modal Rodoviário.
        /// </summary>
        public InformacoesModalRodoviario ModalRodoviario { get; set; }
        public InformacoesModal()
        {
        
        }

    }
}
