/*
 * A generic envelope for Api replies: a success flag, a payload of type T, and messages.
 */
using System.Collections.Generic;

namespace Mivorio.Empresarial.EstruturaBaseApi.Entities
{
    public class ResponseBase<T>
    {
        public bool Sucesso { get; set; }
        public T Dados { get; set; }
        public List<string> Mensagens { get; set; }
    }
}
