namespace Mivorio.Empresarial.Servico.TimeSheet
{
    /// <summary>The kinds of contract hours.</summary>
    public class HorasContrato : ServicoCadastro<Dominio.Entidades.TimeSheet.HorasContrato>
    {
    }
}
