' Copies the ticked titles' edited values and dates from the grid onto the current user's staged
' DDA rows, with one UPDATE per title. Only grid columns whose DataPropertyName starts with VL_ or
' DT_ and that also exist in TMP_FINANCEIRO_DDA_REMESSA are written.
Imports System.Windows.Forms

Partial Public Module TemporariaDdaRemessaServico

    ''' <summary>
    ''' The values and dates of the ticked titles as edited in the grid (its VL_ and DT_ columns that
    ''' the staging table also has) are written to the user's staged rows before the Santander
    ''' remittance reads them back.
    ''' </summary>
    Private Sub AtualizarValoresTemporariosDdaSantander(ByVal gridTitulos As DataGridView)
        ' Commits a cell still being edited, so its new value is read below.
        gridTitulos.EndEdit()
        ' TOP 0 returns just the table's columns; upper-casing makes the match with grid
        ' properties ignore case.
        Dim Colunas_Tmp = Tabela_Recordset(Executar_Consulta("SELECT TOP 0 * FROM DBO.TMP_FINANCEIRO_DDA_REMESSA")).Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName.ToUpperInvariant()).ToList()
        Dim Colunas = gridTitulos.Columns.Cast(Of DataGridViewColumn)().
            Where(Function(c) (c.DataPropertyName.StartsWith("VL_") OrElse c.DataPropertyName.StartsWith("DT_")) AndAlso Colunas_Tmp.Contains(c.DataPropertyName.ToUpperInvariant())).ToList()
        If Colunas.Count = 0 Then Exit Sub

        For Each Linha As DataGridViewRow In gridTitulos.Rows
            Dim Marcado = Linha.Cells("X_GEROU_DDA").Value
            If Marcado Is Nothing OrElse IsDBNull(Marcado) OrElse Not CBool(Marcado) Then Continue For
            If Not IsNumeric(Linha.Cells("CD_LANCAMENTO").Value) OrElse Not IsNumeric(Linha.Cells("NR_PARCELA").Value) Then Continue For

            Dim Valores As New List(Of Object)
            For Each Coluna In Colunas
                Dim Valor = Linha.Cells(Coluna.Index).Value
                ' Empty cells become DBNull, clearing the column instead of failing in CDate or
                ' CDbl.
                If Valor Is Nothing OrElse IsDBNull(Valor) OrElse Convert.ToString(Valor) = "" Then
                    Valores.Add(DBNull.Value)
                ElseIf Coluna.DataPropertyName.StartsWith("DT_") Then
                    Valores.Add(CDate(Valor))
                Else
                    Valores.Add(CDbl(Valor))
                End If
            Next
            ' The keys follow the values to match the placeholder order: SET columns, then
            ' CD_USUARIO, CD_LANCAMENTO, NR_PARCELA.
            Valores.Add(CLng(Codigo_Usuario))
            Valores.Add(CLng(Linha.Cells("CD_LANCAMENTO").Value))
            Valores.Add(CLng(Linha.Cells("NR_PARCELA").Value))
            Executar_Consulta("UPDATE DBO.TMP_FINANCEIRO_DDA_REMESSA SET " & String.Join(", ", Colunas.Select(Function(c) c.DataPropertyName & " = ?")) &
                              " WHERE CD_USUARIO = ? AND CD_LANCAMENTO = ? AND NR_PARCELA = ?", Valores.ToArray())
        Next
    End Sub

End Module
