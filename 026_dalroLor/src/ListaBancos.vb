''' <summary>
''' Supplies the fixed list of served bank names that FactoryBancos turns into Banco objects. The
''' constructor fills BancosAtendidos with 31 strings in a set order. That order gives each bank its
''' id downstream, so inserting a name in the middle shifts the id of every later name by one. The
''' setter is protected, but the getter returns the list itself, so callers can still add or remove
''' names after construction. A failure while filling the list is rethrown as an ArgumentException
''' with a fixed message. The names are plain display text, including accented letters and one en
''' dash.
''' </summary>
Public Class ListaBancos

    Private _BancosAtendidos As List(Of String)
    Public Property BancosAtendidos As List(Of String)
        Get
            Return _BancosAtendidos
        End Get
        Protected Set(value As List(Of String))
            _BancosAtendidos = value
        End Set
    End Property

    Private Sub carregaBancosAtendidos()
        BancosAtendidos = New List(Of String)
        Try

            BancosAtendidos.Add("BRASIL")
            BancosAtendidos.Add("BRADESCO")
            BancosAtendidos.Add("CAIXA")
            BancosAtendidos.Add("HSBC")
            BancosAtendidos.Add("ITAÚ")
            BancosAtendidos.Add("SANTANDER")
            BancosAtendidos.Add("SICREDI")
            BancosAtendidos.Add("UNIBANCO")
            BancosAtendidos.Add("BANRISUL")
            BancosAtendidos.Add("SICOOB")
            BancosAtendidos.Add("REAL")
            BancosAtendidos.Add("CAIXA - SIGCB")
            BancosAtendidos.Add("MERCANTIL")
            BancosAtendidos.Add("SAFRA")
            BancosAtendidos.Add("CITIBANK")
            BancosAtendidos.Add("PARANÁ BANCO")
            BancosAtendidos.Add("DAYCOVAL")
            BancosAtendidos.Add("VIACRED")
            BancosAtendidos.Add("SOFISA")
            BancosAtendidos.Add("SUL-INVEST")
            BancosAtendidos.Add("CECRED")
            BancosAtendidos.Add("SULCREDI")
            BancosAtendidos.Add("NORDESTE")
            BancosAtendidos.Add("BLUCREDI")
            BancosAtendidos.Add("BRB – BANCO DE BRASÍLIA")
            BancosAtendidos.Add("UNICRED")
            BancosAtendidos.Add("UNICRED DO BRASIL")
            BancosAtendidos.Add("UNIPRIME 084")
            BancosAtendidos.Add("JP MORGAN")
            BancosAtendidos.Add("INTER")
            BancosAtendidos.Add("CRESOL")

        Catch ex As Exception
            Throw New ArgumentException("Erro ao carregar a lista de Bancos Disponíveis.")
        End Try

    End Sub

    Sub New()
        carregaBancosAtendidos()
    End Sub

End Class
