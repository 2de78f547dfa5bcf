''' <summary>
''' On construction, builds ListaDeBancos by turning each name from a new ListaBancos into a Banco,
''' with ids counted from 0 in list order; for example, the third name gets id 2. The list is
''' created empty before the loop. Any failure while filling it is rethrown as an ArgumentException
''' with a fixed message, and the original exception is not attached.
''' </summary>
Public Class FactoryBancos

    Private _ListaDeBancos As List(Of Banco)
    Public Property ListaDeBancos As List(Of Banco)
        Get
            Return _ListaDeBancos
        End Get
        Protected Set(value As List(Of Banco))
            _ListaDeBancos = value
        End Set
    End Property

    Private Sub carregaBancos()
        Dim idbanco As Integer = 0
        Dim bancoBase As New Banco
        Dim bancosDisponiveis As New ListaBancos
        Me.ListaDeBancos = New List(Of Banco)

        Try

            For Each bcoStr In bancosDisponiveis.BancosAtendidos
                Me.ListaDeBancos.Add(bancoBase.novoBanco(idbanco, bcoStr))
                idbanco = idbanco + 1
            Next

        Catch ex As Exception

            Throw New ArgumentException("Erro ao carregar a lista de Bancos.")

        End Try

    End Sub


    Sub New()
        carregaBancos()
    End Sub
End Class
