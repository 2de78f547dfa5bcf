' Holds a write-off model with its items and splits a received value among them by each item's
' percentage. The constructor copies the given items through Modelo_Baixa_Titulo_Itens, so later
' calculations change the copies, not the caller's list. calcularPrBaixa fills each item's
' Vl_ABaixar and the model's Vl_Baixado and Vl_Residual. CalcularValorJurosMulta spreads interest
' and fine the same way. carregarItemAtual picks the item that ToString describes, and whenever
' Itens is set ToString reads ItemAtual, so carregarItemAtual must have found an item first.
Imports System.Reflection

Public Class Modelo_Baixa_Titulos

   Protected _Cd_Modelo As Integer = 0
   Protected _Ds_Modelo As String = ""
   Protected _X_Status As Boolean = True

   Protected _Cd_Usuario As Integer = -1
   Protected _Dt_Cadastro As Date = Now()
   Protected _Cd_UsuarioAt As Integer = -1
   Protected _Dt_Atualizacao As Date = Now()

   'Itens calculados no momento do recebimento
   Protected _Vl_Baixado As Double = 0.0
   ''' <summary>
   ''' Part of Valor not yet assigned to an item after calcularPrBaixa, never left negative by that
   ''' method.
   ''' </summary>
   Protected _Vl_Residual As Double = 0.0
   ''' <summary>
   ''' Set by carregarItemAtual and read by ToString.
   ''' </summary>
   Protected _ItemAtual As Modelo_Baixa_Titulo_Itens = Nothing

   'Coleção de Itens
   Protected _Itens As List(Of Modelo_Baixa_Titulo_Itens) = Nothing

#Region "Getters / Setters"

   Public Property Cd_Modelo() As Integer
      Get
         Return _Cd_Modelo
      End Get
      Set(value As Integer)
         _Cd_Modelo = value
      End Set
   End Property

   Public Property Ds_Modelo() As String
      Get
         Return _Ds_Modelo
      End Get
      Set(value As String)
         _Ds_Modelo = value
      End Set
   End Property

   Public Property X_Status() As Boolean
      Get
         Return _X_Status
      End Get
      Set(value As Boolean)
         _X_Status = value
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

   Public Property Dt_Atualizacao() As Date
      Get
         Return _Dt_Atualizacao
      End Get
      Set(value As Date)
         _Dt_Atualizacao = value
      End Set
   End Property

   Public Property Vl_Baixado() As Double
      Get
         Return _Vl_Baixado
      End Get
      Set(value As Double)
         _Vl_Baixado = value
      End Set
   End Property

   Public Property Vl_Residual() As Double
      Get
         Return _Vl_Residual
      End Get
      Set(value As Double)
         _Vl_Residual = value
      End Set
   End Property

   Public Property ItemAtual() As Modelo_Baixa_Titulo_Itens
      Get
         Return _ItemAtual
      End Get
      Set(value As Modelo_Baixa_Titulo_Itens)
         _ItemAtual = value
      End Set
   End Property

   Public Property Itens() As List(Of Modelo_Baixa_Titulo_Itens)
      Get
         Return _Itens
      End Get
      Set(value As List(Of Modelo_Baixa_Titulo_Itens))
         _Itens = value
      End Set
   End Property

#End Region

   Public Sub New()

   End Sub

   Public Sub New(cdModelo As Integer,
                  dsModelo As String,
                  xStatus As Boolean,
                  cdUsuario As Integer,
                  dtCadastro As Date,
                  cdUsuarioAt As Integer,
                  dtAtualizacao As Date,
                  Optional itensModelo As List(Of Modelo_Baixa_Titulo_Itens) = Nothing)

      Cd_Modelo() = cdModelo
      Ds_Modelo() = dsModelo
      X_Status() = xStatus

      Cd_Usuario() = cdUsuario
      Dt_Cadastro() = dtCadastro
      Cd_UsuarioAt() = cdUsuarioAt
      Dt_Atualizacao() = dtAtualizacao

      ' A Nothing item list leaves Itens as Nothing. The calculation methods then do nothing, and
      ' ToString leaves out the item part.
      Itens() = criarItens(itensModelo)

   End Sub

   ''' <summary>
   ''' Builds a new model from the arguments and leaves the instance it is called on unchanged.
   ''' </summary>
   Public Function criarModeloBaixa(cdModelo As Integer,
                                    dsModelo As String,
                                    xStatus As Boolean,
                                    cdUsuario As Integer,
                                    dtCadastro As Date,
                                    cdUsuarioAt As Integer,
                                    dtAtualizacao As Date,
                                    Optional itensModelo As List(Of Modelo_Baixa_Titulo_Itens) = Nothing) As Modelo_Baixa_Titulos

      Return New Modelo_Baixa_Titulos(cdModelo,
                                      dsModelo,
                                      xStatus,
                                      cdUsuario,
                                      dtCadastro,
                                      cdUsuarioAt,
                                      dtAtualizacao,
                                      itensModelo)

   End Function

   ''' <summary>
   ''' Returns new copies of the items, or Nothing when the input is Nothing or the copy fails.
   ''' Failures are reported through Trata_Erros.
   ''' </summary>
   Protected Function criarItens(itensModelo As List(Of Modelo_Baixa_Titulo_Itens)) As List(Of Modelo_Baixa_Titulo_Itens)

      Dim itens As New List(Of Modelo_Baixa_Titulo_Itens)

      Try

         If Not IsNothing(itensModelo) Then
            itens = New dalroLor.Modelo_Baixa_Titulo_Itens().criarListaItensModeloBaixa(itensModelo)
         Else
            itens = Nothing
         End If


      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
         itens = Nothing
      End Try

      Return itens

   End Function

   ''' <summary>
   ''' Walks the items in list order. Each item gets Valor times its percentage, rounded to cents,
   ''' and the running residual drops by that amount. For example, 100 split over three items of
   ''' 33.33% gives 33.33 each, Vl_Baixado 99.99 and Vl_Residual 0.01. Percentages below 100 in
   ''' total leave the rest in Vl_Residual.
   ''' </summary>
   Public Sub calcularPrBaixa(Valor As Double)

      Try
         If Not IsNothing(Itens) Then

            ' Both totals are reset at the start, so calling again with a new value does not
            ' accumulate onto the last result.
            Me.Vl_Residual = Math.Round(Valor, 2)
            Me.Vl_Baixado = 0.0
            For Each elem As Modelo_Baixa_Titulo_Itens In Me.Itens

               elem.Vl_ABaixar = Math.Round(Valor * (elem.Nr_Percentual / 100), 2)

               Me.Vl_Residual = Math.Round(Me.Vl_Residual - elem.Vl_ABaixar, 2)

               ' Example: 60% and 50% of 100 give 60, then 50 with a residual of -10. The second
               ' item is cut to 40 and Vl_Residual returns to 0.
               If Me.Vl_Residual < 0 Then
                  'Se ficou negativo, devemos aplicar o que falta na última parcela
                  elem.Vl_ABaixar = Math.Round(elem.Vl_ABaixar + Me.Vl_Residual, 2)
                  ' Once the residual is 0, each later item is cut the same way down to 0, so
                  ' earlier items in the list take precedence.
                  Me.Vl_Residual = 0.0
               End If

               ' Adds the amount after any cut, so when the percentages reach 100 the total equals
               ' the rounded Valor.
               Me.Vl_Baixado = Math.Round(Me.Vl_Baixado + elem.Vl_ABaixar, 2)

            Next

         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
      End Try

   End Sub

   ''' <summary>
   ''' Gives each item its percentage of the interest and the fine, rounded to cents, with no
   ''' residual tracking, so rounding differences stay uncorrected. Example: interest 10 and fine 5
   ''' at 40% give Vl_Juros 6.00 when combined. When combined, Vl_Multa keeps whatever value it
   ''' already had.
   ''' </summary>
   Public Sub CalcularValorJurosMulta(X_Gerar_Multa_Separado As Boolean, juros As Double, multa As Double)

      Try
         If Not IsNothing(Itens) Then

            For Each elem As Modelo_Baixa_Titulo_Itens In Me.Itens
               If X_Gerar_Multa_Separado = False Then
                  elem.Vl_Juros = Math.Round((juros + multa) * (elem.Nr_Percentual / 100), 2)
               Else
                  elem.Vl_Juros = Math.Round(juros * (elem.Nr_Percentual / 100), 2)
                  elem.Vl_Multa = Math.Round(multa * (elem.Nr_Percentual / 100), 2)
               End If
            Next

         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
      End Try

   End Sub

   ''' <summary>
   ''' Takes the first item whose Cd_Item matches, and no match sets ItemAtual to Nothing. If Itens
   ''' is Nothing, Find raises, the error goes to Trata_Erros, and ItemAtual is left unchanged.
   ''' </summary>
   Public Sub carregarItemAtual(cdItem As Integer)

      Try
         Me.ItemAtual = Itens.Find(Function(x) x.Cd_Item = cdItem)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, "", Nothing)
      End Try

   End Sub

   Public Overrides Function ToString() As String
      ' Upper-cases only the literal labels; the model code, description, item code and percentage
      ' are appended as they are.
      If IsNothing(Itens) Then
         Return "Título baixado automaticamente via Modelo de baixa: ".ToUpper() & Cd_Modelo & ", " &
                "Descrição: ".ToUpper() & Ds_Modelo
      Else
         Return "Título baixado automaticamente via Modelo de baixa: ".ToUpper() & Cd_Modelo & ", " &
                "Descrição: ".ToUpper() & Ds_Modelo & " - " &
                "Item ".ToUpper() & ItemAtual.Cd_Item & ", " &
                "Percentual de Baixa de ".ToUpper() & ItemAtual.Nr_Percentual & "% do valor da parcela".ToUpper()
      End If
   End Function

End Class
