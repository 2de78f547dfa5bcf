namespace Mivorio.Empresarial.Negocios.Interfaces
{
    /// <summary>The e-mail sending the multiple-quotation screen resolves from the kernel; it calls none of its members.</summary>
    public interface IEnvioEmailServico
    {
    }
}

namespace Mivorio.Empresarial.Negocios.Servicos
{
    /// <summary>The kernel's implementation of IEnvioEmailServico (bound by name in IoC).</summary>
    public class EnvioEmailServico : Mivorio.Empresarial.Negocios.Interfaces.IEnvioEmailServico
    {
    }
}
