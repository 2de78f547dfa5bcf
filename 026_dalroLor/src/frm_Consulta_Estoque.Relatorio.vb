' Turns grid rows into a record-selection formula kept in Ds_Formula_Relatorio, then calls
' Centra_Relatorio with the layout that reads it, so the formula has to be set before that call.
Imports System.Reflection

Partial Public Class frm_Consulta_Estoque

    ''' <summary>
    ''' Prints the stock by branch of the Estoque tab (SEL_CONSULTA_ESTOQUE_KARDEX): the selected rows
    ''' with X_Selecionados, else every row the search returned, through the program's report plumbing
    ''' as the Séries tab prints.
    ''' </summary>
    Private Sub Relatorio_Estoque(ByVal X_Selecionados As Boolean)
        Try
            Dim Linhas As List(Of DataGridViewRow) = If(X_Selecionados,
                dgv_Estoque.SelectedRows.Cast(Of DataGridViewRow)().ToList(),
                dgv_Estoque.Rows.Cast(Of DataGridViewRow)().ToList())
            ' An empty list stops here, and the message tells an empty selection apart from an
            ' empty search.
            If Linhas.Count = 0 Then
                MsgBox(If(X_Selecionados, "Nenhum Registro Selecionado.", "Nenhum Registro Pesquisado."), MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Distinct keeps repeated codes out of the IN lists. A cell that is not a number makes
            ' CLng throw into the Catch below.
            Dim Materiais = Linhas.Select(Function(r) CLng(r.Cells("CD_MATERIAL").Value)).Distinct()
            Dim Filiais = Linhas.Select(Function(r) CLng(r.Cells("CD_FILIAL").Value)).Distinct()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Material and branch are filtered separately. Rows selected as material 10 in branch
            ' 1 and material 20 in branch 2 therefore also print material 10 in branch 2 and
            ' material 20 in branch 1, if those rows exist.
            Ds_Formula_Relatorio = "{SEL_CONSULTA_ESTOQUE_KARDEX.CD_MATERIAL} IN [" & String.Join(", ", Materiais) & "] AND " &
                                   "{SEL_CONSULTA_ESTOQUE_KARDEX.CD_FILIAL} IN [" & String.Join(", ", Filiais) & "]"
            Centra_Relatorio("rel_Materiais_Consulta_Estoque.lay", "CONSULTA ESTOQUE.", "Consulta Estoque", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
