namespace Tecnologia.Infra.Framework.Enums
{
    /// <summary>
    /// Product a licence record (MivorioLicenca.Produto) belongs to. Its only caller reads and
    /// stores the value and names no member, so none is declared here: the stored number is kept
    /// as it is.
    /// </summary>
    public enum ProductEnum
    {
    }
}
