' Defines two data shapes for a tax calculation. DadosCursor is a LINQ to SQL mapped row that
' reads two columns of the invoice items table. PropriedadesSimplesNacional is a property bag
' whose members only store and return their backing fields, with no validation or derived values.
Imports System.Data.Linq.Mapping
Imports System.Reflection.MethodBase

''' <summary>
''' The Table and Column attributes let a LINQ to SQL DataContext load rows of
''' TBL_NOTAS_FATURAMENTO_ITENS into this class, so each Column Name must match the database column
''' exactly.
''' </summary>
<Table(Name:="TBL_NOTAS_FATURAMENTO_ITENS")>
Public Class DadosCursor
    <Column(Name:="cdItem")>
    Public Property cdItem As Integer
    <Column(Name:="vlTotal")>
    Public Property vlTotal As Decimal
End Class

''' <summary>
''' Every property here is a plain wrapper over its private field; setting one has no effect on any
''' other.
''' </summary>
Public Class PropriedadesSimplesNacional

    Dim _codigoLancamento As Integer
    Public Property CodigoLancamento As Integer
        Get
            Return _codigoLancamento
        End Get
        Set(value As Integer)
            _codigoLancamento = value
        End Set
    End Property

    Dim _numeroTipoBaseSimplesNacional As Integer
    Public Property NumeroTipoBaseSimplesNacional As Integer
        Get
            Return _numeroTipoBaseSimplesNacional
        End Get
        Set(value As Integer)
            _numeroTipoBaseSimplesNacional = value
        End Set
    End Property

    ''' <summary>
    ''' ValorBaseCalculo and ValorCalculo are Double while the other amounts are Decimal, so
    ''' arithmetic that mixes them needs a conversion between the two types.
    ''' </summary>
    Dim _valorBaseCalculo As Double
    Public Property ValorBaseCalculo As Double
        Get
            Return _valorBaseCalculo
        End Get
        Set(value As Double)
            _valorBaseCalculo = value
        End Set
    End Property

    Dim _valorCalculo As Double
    Public Property ValorCalculo As Double
        Get
            Return _valorCalculo
        End Get
        Set(value As Double)
            _valorCalculo = value
        End Set
    End Property

    Dim _valorTotalProdutos As Decimal
    Public Property ValorTotalProdutos As Decimal
        Get
            Return _valorTotalProdutos
        End Get
        Set(value As Decimal)
            _valorTotalProdutos = value
        End Set
    End Property

    Dim _porcentagemCalculo As Decimal
    Public Property PorcentagemCalculo As Decimal
        Get
            Return _porcentagemCalculo
        End Get
        Set(value As Decimal)
            _porcentagemCalculo = value
        End Set
    End Property

    Dim _valorTotalCredito As Decimal
    Public Property ValorTotalCredito As Decimal
        Get
            Return _valorTotalCredito
        End Get
        Set(value As Decimal)
            _valorTotalCredito = value
        End Set
    End Property

    Dim _valorDiferenca As Decimal
    Public Property ValorDiferenca As Decimal
        Get
            Return _valorDiferenca
        End Get
        Set(value As Decimal)
            _valorDiferenca = value
        End Set
    End Property
End Class
