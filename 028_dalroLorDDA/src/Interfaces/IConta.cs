/*
 * Contract for splitting an account string into its number and check digit.
 */
namespace dalroLor_DDA.Interfaces
{
    public interface IConta
    {
        long extrairNumero(string Numero);
        string extrairDigito(string Numero);
    }
}
