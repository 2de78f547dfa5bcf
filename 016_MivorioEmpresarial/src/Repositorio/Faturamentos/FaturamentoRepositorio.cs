namespace Mivorio.Empresarial.Repositorio.Faturamentos
{
    /// <summary>
    /// Repository of the invoicing data (its members stand in the other pieces of the class); the Syn
    /// withheld-taxes lookup (032) declares a field of it.
    /// </summary>
    public partial class FaturamentoRepositorio
    {
    }
}
