''' <summary>
''' Describes one selectable filter through four read-write properties: a position number, the text
''' shown for it, a table field and a data type.
''' </summary>
Public Class Filtros

   Protected _Indice As Integer = 0
   Protected _Descricao As String = "Nenhum"
   Protected _Ds_Campo_Tabela As String = ""
   Protected _Tipo_De_Dado As String = ""

   ''' <summary>
   ''' Leaves the field defaults in place: index 0, description "Nenhum", and an empty field name
   ''' and data type.
   ''' </summary>
   Public Sub New()

   End Sub

   ''' <summary>
   ''' Sets all four values through the properties. Filtros_Relatorio_Financeiro calls it with a
   ''' 1-based index and an empty data type.
   ''' </summary>
   Public Sub New(Indice As Integer,
                   Descricao As String,
                   Ds_Campo_Tabela As String,
                   Tipo_De_Dado As String)

      Try

         Me.Indice = Indice
         Me.Descricao = Descricao
         Me.Ds_Campo_Tabela = Ds_Campo_Tabela
         Me.Tipo_De_Dado = Tipo_De_Dado

      Catch ex As Exception
         Throw New System.ArgumentException("Existe algum valor nulo que não é permitido.")
      End Try

   End Sub

   Public Property Indice() As Integer
      Get
         Return _Indice
      End Get
      Set(value As Integer)
         _Indice = value
      End Set
   End Property

   Public Property Descricao() As String
      Get
         Return _Descricao
      End Get
      Set(value As String)
         _Descricao = value
      End Set
   End Property

   Public Property Ds_Campo_Tabela() As String
      Get
         Return _Ds_Campo_Tabela
      End Get
      Set(value As String)
         _Ds_Campo_Tabela = value
      End Set
   End Property

   Public Property Tipo_De_Dado() As String
      Get
         Return _Tipo_De_Dado
      End Get
      Set(value As String)
         _Tipo_De_Dado = value
      End Set
   End Property

End Class
