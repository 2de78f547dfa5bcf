using System;

namespace Mivorio.Empresarial.IntegracaoNfseNotaFacil.Entidades.Excessoes
{
    /// <summary>
    /// Thrown when no HTTP response arrives from the service.
    /// </summary>
    public class ApiIndisponivelExcecao : Exception
    {
        public ApiIndisponivelExcecao(string message) : base(message)
        {
        }
    }
}
