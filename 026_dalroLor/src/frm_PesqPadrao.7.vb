' Saves edits made in the grid's administrator-percentage column. When such a cell finishes
' editing, the row's CD_CODIGO value and the new cell value go to a routine that finds the
' matching payment-method record through a context resolved from the IoC kernel, sets its card
' administrator percentage and saves it.
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_PesqPadrao
    Inherits Form

    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents CD_CODIGO As System.Windows.Forms.DataGridViewTextBoxColumn

    Public Delegate Sub SelecionarConcluidoEventHandler(params As Dictionary(Of String, String))
    Public Event SelecionarConcluido As SelecionarConcluidoEventHandler

    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit
        ' Header cells report negative indexes, so they are filtered out before Columns and Rows
        ' are indexed.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso dgv_Pesquisa.Columns(e.ColumnIndex).DataPropertyName = "PR_ADMINISTRADORA_TEF" Then
            ValidarPercentualAdministradoraFormaPAgamento(dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_CODIGO").Value, dgv_Pesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        End If
    End Sub

    Private Sub ValidarPercentualAdministradoraFormaPAgamento(ByVal codigo As String, ByVal percentualAdministradora As String)
        Dim enr As String = codigo
        ' Nothing is looked up when either the code or the percentage is empty. If no record has
        ' this code, nothing is saved.
        If Not String.IsNullOrEmpty(enr) AndAlso Not String.IsNullOrEmpty(percentualAdministradora) Then
            Dim bancoDeDados = IoC.Kernel.Get(Of BancoContexto)()
            Dim enrEntity As Tabelas.FormaPagamento = (From x In bancoDeDados.FormaPagamentos
                                                       Where x.Codigo = enr).FirstOrDefault
            If enrEntity IsNot Nothing Then
                enrEntity.PercentualAdministradoraCartao = percentualAdministradora
                bancoDeDados.Atualizar(enrEntity)
            End If
        End If
    End Sub
End Class
