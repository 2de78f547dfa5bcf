namespace Mivorio.Empresarial.Entities.InsucessoEntrega
{
    /// <summary>
    /// An NF-e delivery-failure event handed to nfe.WS_EnviarInsucessoEntrega, which picks the batch
    /// by its kind: a transmission (<see cref="InsucessoEntregaTransmissao"/>) or a cancellation
    /// (<see cref="CancelaInsucessoEntregaNFe"/>).
    /// </summary>
    public abstract class InsucessoEntregaBase
    {
    }

    /// <summary>The delivery-failure event being sent.</summary>
    public class InsucessoEntregaTransmissao : InsucessoEntregaBase
    {
    }

    /// <summary>The cancellation of a delivery-failure event.</summary>
    public class CancelaInsucessoEntregaNFe : InsucessoEntregaBase
    {
    }
}
