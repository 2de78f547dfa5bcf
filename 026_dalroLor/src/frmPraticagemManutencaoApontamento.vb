''' <summary>
''' The pilot boats' use records (TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO): the boat, the employee,
''' the end date and the final hour meter the maintenance-order generation reads; the record's trips
''' are edited in frmPraticagemManutencaoApontamentoViagens (status 1: still open).
''' </summary>
Public Class frmPraticagemManutencaoApontamento
    Inherits Cadastro_Tabela

    Friend WithEvents txtLancha As New TextBox With {.Name = "txtLancha", .Width = 90}
    Friend WithEvents txtFuncionario As New TextBox With {.Name = "txtFuncionario", .Width = 90}
    Friend WithEvents txtDataFim As New TextBox With {.Name = "txtDataFim", .Width = 140}
    Friend WithEvents txtHorimetroFim As New TextBox With {.Name = "txtHorimetroFim", .Width = 110}
    Friend WithEvents cmbStatus As New ComboBox With {.Name = "cmbStatus", .Width = 120, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnViagens As New ToolStripButton With {.Name = "btnViagens", .Text = "Viagens", .DisplayStyle = ToolStripItemDisplayStyle.Text}

    Public Sub New()
        MyBase.New("Apontamento de Lanchas", "TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO", "CD_APONTAMENTO", "")
        ' Item 0 is blank, so SelectedIndex is 0 for no status, 1 for ABERTO and 2 for FECHADO.
        cmbStatus.Items.AddRange(New Object() {"", "ABERTO", "FECHADO"})
        Campo("Lancha", "CD_PRATICAGEM_LANCHA", txtLancha)
        Campo("Funcionário", "CD_FUNCIONARIO", txtFuncionario)
        Campo("Fim", "DT_FIM", txtDataFim)
        Campo("Horímetro Final", "VL_HORIMETRO_BB_FIM", txtHorimetroFim)
        Campo("Status", "CD_STATUS", cmbStatus)
        ' The trips button is inserted at position 4 of the first toolbar on the form.
        Controls.OfType(Of ToolStrip)().First().Items.Insert(4, btnViagens)
    End Sub

    Private Sub btnViagens_Click(sender As Object, e As EventArgs) Handles btnViagens.Click
        Try
            ' Trips belong to a saved record, so nothing opens until lbl_Cod holds a number.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The trips screen receives the combo's index as text, so "1" means ABERTO, matching
            ' the summary's status 1.
            Centra_Detalhamento(New frmPraticagemManutencaoApontamentoViagens(lbl_Cod.Text, CStr(cmbStatus.SelectedIndex)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
