/*
 * Records a register code, its request status and an error message.
 */
using Mivorio.IntegracaoSyn.Entidades.Enumeradores;

namespace Mivorio.IntegracaoSyn.Entidades
{
    public class Log
    {
        public int CodigoRegistro { get; set; }
        public StatusRequisicao Status { get; set; }
        public string Erro { get; set; }
    }
}
