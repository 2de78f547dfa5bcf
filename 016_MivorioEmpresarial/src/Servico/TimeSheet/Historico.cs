namespace Mivorio.Empresarial.Servico.TimeSheet
{
    /// <summary>The time-sheet histories.</summary>
    public class Historico : ServicoCadastro<Dominio.Entidades.TimeSheet.Historico>
    {
    }
}
