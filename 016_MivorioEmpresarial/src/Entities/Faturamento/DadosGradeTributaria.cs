namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>The tax grid item under the name the grid services return; the screens name it Materiais.DadosGradeTributariaItem.</summary>
    public class DadosGradeTributaria : Materiais.DadosGradeTributariaItem
    {
    }
}
