''' <summary>
''' Collects report fields as description-to-SQL pairs and turns them into a numbered list of
''' Filtros, sorted by description.
''' </summary>
Public Class Filtros_Relatorio_Financeiro

   Protected Campos As Dictionary(Of String, String)

   Public Sub New()
      Campos = New Dictionary(Of String, String)
   End Sub

   Public Sub novoCampo(Ds_Campo As String, Sql_Campo As String)
      Try
         ' Dictionary.Add throws on a duplicate or Nothing description, and both cases surface as
         ' the same ArgumentException.
         Campos.Add(Ds_Campo, Sql_Campo)
      Catch ex As Exception
         Throw New System.ArgumentException("Existe algum valor nulo que não é permitido.")
      End Try
   End Sub

   Private _Lista_De_Filtros As List(Of Filtros)
   Public Property Lista_De_Filtros() As List(Of Filtros)
      Get
         ' Rebuilt on every read from the keys sorted by string comparison and numbered from 1.
         ' For example, keys "Valor" and "Data" give Data=1 and Valor=2, and the SQL text goes
         ' into Ds_Campo_Tabela.
         Dim xCont As Integer = 0
         Dim xFiltros As New List(Of Filtros)
         Dim Elementos As List(Of String) = Campos.Keys.ToList()
         Elementos.Sort()

         For Each itm As String In Elementos
            xCont = xCont + 1
            xFiltros.Add(New Filtros(xCont, itm, Campos.Item(itm), ""))
         Next

         _Lista_De_Filtros = xFiltros
         Return _Lista_De_Filtros
      End Get

      Protected Set(value As List(Of Filtros))
         _Lista_De_Filtros = value
      End Set

   End Property

End Class
