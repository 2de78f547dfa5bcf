''' <summary>
''' Pairs the X_Despesas flag with a text payload. The only constructor requires both values, so no
''' instance exists without them.
''' </summary>
Public Class Retorno_Boleto

   Private _X_Despesas As Boolean = False
   Private _Dados As String = ""

   Public Sub New(pX_Despesas As Boolean, pDados As String)
      Me._X_Despesas = pX_Despesas
      Me._Dados = pDados
   End Sub

   Public Property X_Despesas() As Boolean
      Get
         Return _X_Despesas
      End Get
      Set(value As Boolean)
         _X_Despesas = value
      End Set
   End Property

   Public Property Dados() As String
      Get
         Return _Dados
      End Get
      Set(value As String)
         _Dados = value
      End Set
   End Property

End Class
