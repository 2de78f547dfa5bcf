namespace Tecnologia.Application.Enums
{
    /// <summary>
    /// Connection security of the SMTP server; any other value lets MailKit choose (Auto).
    /// </summary>
    public enum SegurancaEmailEnum
    {
        Nenhum,
        STARTTLS
    }
}
