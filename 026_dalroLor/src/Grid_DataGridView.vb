''' <summary>
''' Saved layout of one grid (Global_Variables.Salvar_Grid / the layout loader): the grid's name and
''' its visible columns. Plain public properties, so XmlSerializer writes and reads it.
''' </summary>
Public Class Grid_DataGridView
    Public Property Name As String
    Public Property Columns As New List(Of Column_DataGridView)
End Class

''' <summary>
''' One column of a saved grid layout.
''' </summary>
Public Class Column_DataGridView
    Public Property Name_Grid As String
    Public Property Name As String
    Public Property HeaderText As String
    Public Property DataPropertyName As String
    Public Property DisplayIndex As Integer
    Public Property Width As Integer
    Public Property Visible As Boolean
End Class
