namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>
    /// What a search form opened by Procedures.ExibirFormularioPesquisa shows: the column, multiple
    /// filter and default filter buttons (shown unless the caller turns them off) and multi-selection
    /// in its grid (off unless turned on).
    /// </summary>
    public class ExibirFormularioPesquisaOpcoes
    {
        public bool ExibirBotaoConfiguracaoColunas { get; set; } = true;
        public bool ExibirBotaoFiltroMultiplo { get; set; } = true;
        public bool ExibirBotaoDefinirFiltroAtualPadraoPesquisa { get; set; } = true;
        public bool HabilitarMultiSelecao { get; set; }
    }
}
