''' <summary>
''' Carries one pending financial entry: entity code and name, document, installment, due date,
''' value, origin and group flag, plus text fields for filter, table, field and credit days. The
''' three constructors fill different subsets of these and write the backing fields directly.
''' Because of that, the numeric check in the CodEntidade setter runs only when that property is
''' assigned later.
''' </summary>
Public Class Pendencias_Financeiras

   Private _CodEntidade As String
   Private _Entidade As String
   Private _Documento As String
   Private _Parcela As Integer
   Private _Vencimento As Date
   ''' <summary>
   ''' Held as Decimal, whereas the write-off model classes in this library use Double for amounts.
   ''' </summary>
   Private _Valor As Decimal
   Private _Filtro As String
   Private _Tabela As String
   Private _Dias_Liberar_Credito As String
   Private _Campo As String
   Private _Origem As String
   Private _X_Grupo As Boolean

   Public Sub New()

   End Sub

   ''' <summary>
   ''' Sets document, installment, due date, value, origin and group flag. The entity name and code
   ''' stay Nothing.
   ''' </summary>
   Public Sub New(_pDocumento As String, _pParcela As Integer, _pVencimento As Date,
                  _pValor As Decimal, _pOrigem As String, _pX_Grupo As Boolean)
      _Documento = _pDocumento
      _Parcela = _pParcela
      _Vencimento = _pVencimento
      _Valor = _pValor
      _Origem = _pOrigem
      _X_Grupo = _pX_Grupo
   End Sub

   ''' <summary>
   ''' Like the constructor above, but takes the entity name instead of the origin, which stays
   ''' Nothing.
   ''' </summary>
   Public Sub New(_pEntidade As String, _pDocumento As String, _pParcela As Integer, _pVencimento As Date,
                  _pValor As Decimal, _pX_Grupo As Boolean)
      _Entidade = _pEntidade
      _Documento = _pDocumento
      _Parcela = _pParcela
      _Vencimento = _pVencimento
      _Valor = _pValor
      _X_Grupo = _pX_Grupo
   End Sub

   ''' <summary>
   ''' Fills every field a constructor can set. The entity code is stored exactly as given, even
   ''' non-numeric text, because the setter is bypassed.
   ''' </summary>
   Public Sub New(_pCodEntidade As String, _pEntidade As String, _pDocumento As String, _pParcela As Integer, _pVencimento As Date,
                  _pValor As Decimal, _pOrigem As String, _pX_Grupo As Boolean)
      _CodEntidade = _pCodEntidade
      _Entidade = _pEntidade
      _Documento = _pDocumento
      _Parcela = _pParcela
      _Vencimento = _pVencimento
      _Valor = _pValor
      _Origem = _pOrigem
      _X_Grupo = _pX_Grupo
   End Sub

   Public Property Entidade() As String
      Get
         Return _Entidade
      End Get
      Set(value As String)
         _Entidade = value
      End Set
   End Property

   Public Property CodEntidade() As String
      Get
         Return _CodEntidade
      End Get
      Set(value As String)
         ' Text that IsNumeric rejects, such as "12A" or Nothing, is stored as "0", while accepted
         ' text such as "12" is kept as written.
         If IsNumeric(value) Then
            _CodEntidade = value
         Else
            _CodEntidade = CStr(0)
         End If
      End Set
   End Property

   Public Property Documento() As String
      Get
         Return _Documento
      End Get
      Set(value As String)
         _Documento = value
      End Set
   End Property

   Public Property Parcela() As Integer
      Get
         Return _Parcela
      End Get
      Set(value As Integer)
         _Parcela = value
      End Set
   End Property

   Public Property Vencimento() As Date
      Get
         Return _Vencimento
      End Get
      Set(value As Date)
         _Vencimento = value
      End Set
   End Property

   Public Property Valor() As Decimal
      Get
         Return _Valor
      End Get
      Set(value As Decimal)
         _Valor = value
      End Set
   End Property

   Public Property Dias_Liberar_Credito() As String
      Get
         Return _Dias_Liberar_Credito
      End Get
      Set(value As String)
         _Dias_Liberar_Credito = value
      End Set
   End Property

   Public Property Campo() As String
      Get
         Return _Campo
      End Get
      Set(value As String)
         _Campo = value
      End Set
   End Property

   Public Property Origem() As String
      Get
         Return _Origem
      End Get
      Set(value As String)
         _Origem = value
      End Set
   End Property

   Public Property Filtro() As String
      Get
         Return _Filtro
      End Get
      Set(value As String)
         _Filtro = value
      End Set
   End Property
   Public Property Tabela() As String
      Get
         Return _Tabela
      End Get
      Set(value As String)
         _Tabela = value
      End Set
   End Property
   Public Property X_Grupo() As Boolean
      Get
         Return _X_Grupo
      End Get
      Set(value As Boolean)
         _X_Grupo = value
      End Set
   End Property

End Class
