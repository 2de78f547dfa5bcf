/*
 * Passed to VerificarBandeira handlers, which can set Sucesso to answer.
 */
namespace Mivorio.TEF.Entidades
{
    public class ConfirmacaoEvento
    {
        public bool Sucesso { get; set; }
    }
}
