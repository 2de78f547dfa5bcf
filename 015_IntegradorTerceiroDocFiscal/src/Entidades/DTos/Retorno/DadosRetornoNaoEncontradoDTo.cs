/*
 * Not-found data holding a single id string.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Retorno
{
   public class DadosRetornoNaoEncontradoDTo
    {
        public string Id { get; set; }
    }
}
