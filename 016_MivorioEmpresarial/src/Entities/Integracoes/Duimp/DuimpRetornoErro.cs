namespace Mivorio.Empresarial.Entities.Integracoes.Duimp
{
    /// <summary>
    /// Error body of the portal; the service raises it as the exception message.
    /// </summary>
    public class DuimpRetornoErro
    {
        public string Message { get; set; }
    }
}
