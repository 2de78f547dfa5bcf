''' <summary>
''' Options of ExibirFormularioPesquisa for the search form it shows: multi-selection on the grid
''' dgv_Pesquisa and the tool bar buttons of column configuration, multiple filter and "current
''' filter as default". A plain New gives the usual search screen of Centra_Pesquisa: one row
''' selected, all three buttons shown.
''' </summary>
Public Class ExibirFormularioPesquisaOpcoes

    Public Property HabilitarMultiSelecao As Boolean = False
    Public Property ExibirBotaoConfiguracaoColunas As Boolean = True
    Public Property ExibirBotaoFiltroMultiplo As Boolean = True
    Public Property ExibirBotaoDefinirFiltroAtualPadraoPesquisa As Boolean = True

End Class
