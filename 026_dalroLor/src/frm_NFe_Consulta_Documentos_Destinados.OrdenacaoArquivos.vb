Partial Public Class frm_NFe_Consulta_Documentos_Destinados

    ''' <summary>
    ''' The order for a click on the column's header: ascending, or descending when the column is
    ''' already sorted ascending. The other columns lose their sort glyph.
    ''' </summary>
    Private Function Sort_DataGrid(ByVal Indice_Coluna As Integer, ByVal DataGrid As DataGridView) As SortOrder
        Dim Ordem As SortOrder = If(DataGrid.Columns(Indice_Coluna).HeaderCell.SortGlyphDirection = SortOrder.Ascending, SortOrder.Descending, SortOrder.Ascending)
        For Each Coluna As DataGridViewColumn In DataGrid.Columns
            Coluna.HeaderCell.SortGlyphDirection = SortOrder.None
        Next
        Return Ordem
    End Function

    ''' <summary>File helpers of the download of the documents addressed to the company.</summary>
    Private NotInheritable Class DiversosExtrair
        ''' <summary>Deletes the files of the folder (creating it when missing), so a new lot starts from it empty.</summary>
        Public Shared Sub LimparDiretorio(ByVal Diretorio As String)
            System.IO.Directory.CreateDirectory(Diretorio)
            For Each Arquivo In System.IO.Directory.GetFiles(Diretorio)
                System.IO.File.Delete(Arquivo)
            Next
        End Sub
    End Class

End Class
