' Represents one item of a write-off model: the current account, currency, history and ledger
' account that receive a percentage of each written-off amount, plus audit data for creation and
' last update. Vl_ABaixar, Vl_Multa and Vl_Juros are not set by either constructor;
' Modelo_Baixa_Titulos fills them during its calculations. The two factory methods do not use the
' state of the instance they are called on. criarListaItensModeloBaixa walks a source list and
' passes each element's fields to criarItensModeloBaixa, which builds a new object, so the result
' holds new instances rather than the originals. Exceptions are passed to Trata_Erros with the
' method name, and Nothing is returned.
Imports System.Reflection

Public Class Modelo_Baixa_Titulo_Itens

   Protected _Cd_Id As Integer = 0
   Protected _Cd_Item As Integer = 0
   Protected _Cd_Conta_Corrente As Integer = 0
   Protected _Cd_Moeda As Integer = 0
   Protected _Cd_Historico As Integer = 0
   Protected _Cd_Conta_Contabil As Integer = 0
   ''' <summary>
   ''' Kept on a 0–100 scale, because Modelo_Baixa_Titulos divides it by 100 before multiplying.
   ''' </summary>
   Protected _Nr_Percentual As Double = 0.0
   'Calculados na baixa
   Protected _Vl_ABaixar As Double = 0.0
   Protected _Vl_Multa As Double = 0.0
   Protected _Vl_Juros As Double = 0.0

   ''' <summary>
   ''' The empty constructor leaves the user codes at -1, the logins empty and both dates at the
   ''' moment the object was created.
   ''' </summary>
   Protected _Cd_Usuario As Integer = -1
   Protected _Ds_Login As String = ""
   Protected _Dt_Cadastro As Date = Now()
   Protected _Cd_UsuarioAt As Integer = -1
   Protected _Ds_LoginAt As String = ""
   Protected _Dt_Atualizacao As Date = Now()

#Region "Getters / Setters"

   Public Property Cd_Id() As Integer
      Get
         Return _Cd_Id
      End Get
      Set(value As Integer)
         _Cd_Id = value
      End Set
   End Property

   Public Property Cd_Item() As Integer
      Get
         Return _Cd_Item
      End Get
      Set(value As Integer)
         _Cd_Item = value
      End Set
   End Property

   Public Property Cd_Conta_Corrente() As Integer
      Get
         Return _Cd_Conta_Corrente
      End Get
      Set(value As Integer)
         _Cd_Conta_Corrente = value
      End Set
   End Property

   Public Property Cd_Moeda() As Integer
      Get
         Return _Cd_Moeda
      End Get
      Set(value As Integer)
         _Cd_Moeda = value
      End Set
   End Property

   Public Property Cd_Historico() As Integer
      Get
         Return _Cd_Historico
      End Get
      Set(value As Integer)
         _Cd_Historico = value
      End Set
   End Property

   Public Property Cd_Conta_Contabil() As Integer
      Get
         Return _Cd_Conta_Contabil
      End Get
      Set(value As Integer)
         _Cd_Conta_Contabil = value
      End Set
   End Property

   Public Property Nr_Percentual() As Double
      Get
         Return _Nr_Percentual
      End Get
      Set(value As Double)
         _Nr_Percentual = value
      End Set
   End Property

   Public Property Vl_ABaixar() As Double
      Get
         Return _Vl_ABaixar
      End Get
      Set(value As Double)
         _Vl_ABaixar = value
      End Set
   End Property

   Public Property Vl_Multa() As Double
      Get
         Return _Vl_Multa
      End Get
      Set(value As Double)
         _Vl_Multa = value
      End Set
   End Property

   Public Property Vl_Juros() As Double
      Get
         Return _Vl_Juros
      End Get
      Set(value As Double)
         _Vl_Juros = value
      End Set
   End Property

   Public Property Cd_Usuario() As Integer
      Get
         Return _Cd_Usuario
      End Get
      Set(value As Integer)
         _Cd_Usuario = value
      End Set
   End Property

   Public Property Ds_Login() As String
      Get
         Return _Ds_Login
      End Get
      Set(value As String)
         _Ds_Login = value
      End Set
   End Property

   Public Property Dt_Cadastro() As Date
      Get
         Return _Dt_Cadastro
      End Get
      Set(value As Date)
         _Dt_Cadastro = value
      End Set
   End Property

   Public Property Cd_UsuarioAt() As Integer
      Get
         Return _Cd_UsuarioAt
      End Get
      Set(value As Integer)
         _Cd_UsuarioAt = value
      End Set
   End Property

   Public Property Ds_LoginAt() As String
      Get
         Return _Ds_LoginAt
      End Get
      Set(value As String)
         _Ds_LoginAt = value
      End Set
   End Property

   Public Property Dt_Atualizacao() As Date
      Get
         Return _Dt_Atualizacao
      End Get
      Set(value As Date)
         _Dt_Atualizacao = value
      End Set
   End Property


#End Region

   ''' <summary>
   ''' Keeps every default. Modelo_Baixa_Titulos creates an instance this way just to reach
   ''' criarListaItensModeloBaixa.
   ''' </summary>
   Public Sub New()

   End Sub

   ''' <summary>
   ''' Copies each argument through its property. The calculated amounts are not parameters, so a
   ''' new item starts with all three at 0.
   ''' </summary>
   Public Sub New(cdId As Integer,
                  cdItem As Integer,
                  cdContaCorrente As Integer,
                  cdMoeda As Integer,
                  cdHistorio As Integer,
                  cdContaContabil As Integer,
                  nrPercentual As Double,
                  cdUsuario As Integer,
                  dsLogin As String,
                  dtCadastro As Date,
                  cdUsuarioAt As Integer,
                  dsLoginAt As String,
                  dtAtualizacao As Date)

      Cd_Id() = cdId
      Cd_Item() = cdItem
      Cd_Conta_Corrente() = cdContaCorrente
      Cd_Moeda() = cdMoeda
      Cd_Historico() = cdHistorio
      Cd_Conta_Contabil() = cdContaContabil
      Nr_Percentual() = nrPercentual
      Cd_Usuario() = cdUsuario
      Ds_Login() = dsLogin
      Dt_Cadastro() = dtCadastro
      Cd_UsuarioAt() = cdUsuarioAt
      Ds_LoginAt() = dsLoginAt
      Dt_Atualizacao() = dtAtualizacao

   End Sub

   ''' <summary>
   ''' Wraps the full constructor. On an exception, Trata_Erros receives the message plus the method
   ''' name from MethodInfo.GetCurrentMethod, and the caller gets Nothing.
   ''' </summary>
   Public Function criarItensModeloBaixa(cdId As Integer,
                                         cdItem As Integer,
                                         cdContaCorrente As Integer,
                                         cdMoeda As Integer,
                                         cdHistorio As Integer,
                                         cdContaContabil As Integer,
                                         nrPercentual As Double,
                                         cdUsuario As Integer,
                                         dsLogin As String,
                                         dtCadastro As Date,
                                         cdUsuarioAt As Integer,
                                         dsLoginAt As String,
                                         dtAtualizacao As Date) As Modelo_Baixa_Titulo_Itens

      Try
         Return New Modelo_Baixa_Titulo_Itens(cdId,
                                             cdItem,
                                             cdContaCorrente,
                                             cdMoeda,
                                             cdHistorio,
                                             cdContaContabil,
                                             nrPercentual,
                                             cdUsuario,
                                             dsLogin,
                                             dtCadastro,
                                             cdUsuarioAt,
                                             dsLoginAt,
                                             dtAtualizacao)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
         Return Nothing
      End Try

   End Function

   ''' <summary>
   ''' Copies each element of itensModelo into a new instance, in the same order. A Nothing input
   ''' gives Nothing, and an empty list gives an empty list.
   ''' </summary>
   Public Function criarListaItensModeloBaixa(itensModelo As List(Of Modelo_Baixa_Titulo_Itens)) As List(Of Modelo_Baixa_Titulo_Itens)

      Dim itens As New List(Of Modelo_Baixa_Titulo_Itens) From {}

      Try
         If Not IsNothing(itensModelo) Then
            ' A Nothing element raises on reading elem.Cd_Id. Control then goes to the catch, so
            ' the whole call returns Nothing instead of a partial list.
            For Each elem As Modelo_Baixa_Titulo_Itens In itensModelo
               ' Copies Vl_ABaixar, Vl_Multa and Vl_Juros are not passed on, so each copy starts
               ' with those amounts at 0.
               itens.Add(criarItensModeloBaixa(elem.Cd_Id,
                                               elem.Cd_Item,
                                               elem.Cd_Conta_Corrente,
                                               elem.Cd_Moeda,
                                               elem.Cd_Historico,
                                               elem.Cd_Conta_Contabil,
                                               elem.Nr_Percentual,
                                               elem.Cd_Usuario,
                                               elem.Ds_Login,
                                               elem.Dt_Cadastro,
                                               elem.Cd_UsuarioAt,
                                               elem.Ds_LoginAt,
                                               elem.Dt_Atualizacao))
            Next

            Return itens

         Else
            Return Nothing
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
         Return Nothing
      End Try

   End Function

End Class
