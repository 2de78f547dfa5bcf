using System;

namespace Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
{
    /// <summary>A refusal of the Nota Fácil NFS-e API (its message is the API's); the invoice screens show it.</summary>
    public class ApiNotaFacilExcecao : Exception
    {
        public ApiNotaFacilExcecao(string mensagem) : base(mensagem)
        {
        }
    }
}
