namespace Mivorio.Empresarial.Servico.TimeSheet
{
    /// <summary>The closed periods of the time sheet.</summary>
    public class FechamentoPeriodo : ServicoCadastro<Dominio.Entidades.TimeSheet.FechamentoPeriodo>
    {
    }
}
