' Keeps a count and a total of the statement rows ticked for reconciliation, refreshed on each
' grid cell content click, and counts ticked rows on demand using the same filter.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CallType
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Contas_CorrenteEntity
Imports Mivorio.Empresarial.Entities.ConciliacaoEntity

Partial Public Class frm_Financeiro_Conciliacao_Extrato_Manual
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Extrato_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Extrato.CellContentClick

        ' Commits the pending checkbox edit so the clicked cell's Value already shows its new
        ' state.
        dgv_Extrato.EndEdit()

        ' The query is deferred, so Count and Sum below each enumerate the rows again.
        Dim LinhasSelecionadas =
        (From linha As DataGridViewRow In dgv_Extrato.Rows
         Where CBool(linha.Cells("X_CONCILIAR_EXTRATO").Value)
         Select linha)

        Dim MinhaSomaGrid = LinhasSelecionadas.Sum(Function(sum) Convert.ToDecimal(sum.Cells("VL_LANCAMENTO_EXTRATO").Value))

        lbl_NrExtratos.Text = LinhasSelecionadas.Count()
        ' Formats with two decimals, so a total of 150.5 shows as 150.50.
        lbl_VlConciliar_Extrato.Text = MinhaSomaGrid.ToString("0.00")

    End Sub

    Private Function ContaLancamentosSelecionados() As Integer
        ' Uses the same filter as the click handler, so the two counts agree.
        Dim nCount =
        (From linha As DataGridViewRow In dgv_Extrato.Rows
         Where CBool(linha.Cells("X_CONCILIAR_EXTRATO").Value)
         Select linha).Count()

        Return nCount
    End Function

End Class
