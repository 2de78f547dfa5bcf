/*
 * Common shape of the two error bodies, each exposing one message.
 */
namespace Mivorio.Movidesk.Response
{
    public interface IResponseErro
    {
        string Mensagem { get; set; }
    }
}
