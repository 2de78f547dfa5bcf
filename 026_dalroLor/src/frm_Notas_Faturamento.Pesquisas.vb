' Lookup helpers for the invoice form. One resolves a typed code to its name in a label. The other
' opens the standard search dialog over the entities of the current branch.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional filtroAdicional As String = "")
        ' A semicolon means several codes in one box, so no single name is looked up.
        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        ' When the lookup helper returns True, the main form's error provider is called for this
        ' box with an empty message.
        If FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub ChamarTelaPesquisaEntidades()
        frm_Nome = Me.Name

        ' Reset before the dialog opens, so a value from an earlier search is not left in place.
        Codigo_Pesquisado = 0

        Dim parametrosPesquisa As New ParametrosPesquisa()
        parametrosPesquisa.tituloFormulario = "Pesquisa de Entidades"

        parametrosPesquisa.AdicionarColunaGrid("Codigo", "CD_ENTIDADE", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_ENTIDADES"
        ' Codigo_Filial is formatted straight into the SQL text, limiting rows to the current
        ' branch.
        parametrosPesquisa.sqlPesquisa = String.Format("SELECT CD_ENTIDADE,DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_FILIAL = {0}", Codigo_Filial)

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        ' ShowDialog blocks until the search window closes.
        pesquisa.ShowDialog()
    End Sub
End Class
