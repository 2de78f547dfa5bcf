namespace Mivorio.Empresarial.Enumerador
{
    /// <summary>
    /// The mode of a maintenance screen (011 BaseViewModel.menu, ucMenu.Menu): Nenhum is the default
    /// (a record shown, nothing being edited).
    /// </summary>
    public enum TipoMenuEnum
    {
        Nenhum,
        Novo,
        Editar,
        Excluir,
        Pesquisar
    }
}
