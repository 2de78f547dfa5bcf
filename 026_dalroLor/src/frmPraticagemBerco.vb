''' <summary>
''' The berths of the pilotage (TBL_PRATICAGEM_BERCO). ChamarFormularioPesquisa opens the berth
''' search, as the shipowners' screen does for its own, and leaves the chosen code in
''' Codigo_Pesquisado (with SelecionouRegistroPesquisa) for the manoeuvres screen.
''' </summary>
Public Class frmPraticagemBerco
    Inherits Cadastro_Tabela

    Friend WithEvents txtNome As New TextBox With {.Name = "txtNome", .Width = 400, .CharacterCasing = CharacterCasing.Upper}

    Public Sub New()
        MyBase.New("Berços", "TBL_PRATICAGEM_BERCO", "CD_PRATICAGEM_BERCO", "DS_PRATICAGEM_BERCO")
        Campo("Berço", "DS_PRATICAGEM_BERCO", txtNome)
    End Sub

    Public Sub ChamarFormularioPesquisa()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Dim configuracaoPesquisa = New ParametrosPesquisa()
        configuracaoPesquisa.tituloFormulario = "Pesquisa de Berços"
        configuracaoPesquisa.AdicionarColunaGrid("Código", "CD_PRATICAGEM_BERCO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        configuracaoPesquisa.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_BERCO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        configuracaoPesquisa.tabelaPesquisa = "TBL_PRATICAGEM_BERCO"
        configuracaoPesquisa.sqlPesquisa = "SELECT * FROM TBL_PRATICAGEM_BERCO"
        Dim formPesquisa = New frmPesquisaPadraoPraticagem(configuracaoPesquisa, 0)
        formPesquisa.ShowDialog()
    End Sub
End Class
