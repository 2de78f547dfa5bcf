/*
 * Server settings: TipoTef chooses the integrator, and the other three configure SiTef.
 */
using Mivorio.Empresarial.Entities.Faturamento.Enumeradores;

namespace Mivorio.TEF.Entidades.Base
{
    public class InformacoesServidor
    {
        public string Endereco { get; set; }
        public string CodigoLoja { get; set; }
        public string CodigoTerminal { get; set; }
        public TipoTef TipoTef { get; set; }
    }
}
