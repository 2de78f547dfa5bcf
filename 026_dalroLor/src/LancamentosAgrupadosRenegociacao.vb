''' <summary>
''' Carries one row of values as plain auto-implemented properties with no logic of its own; nothing
''' here computes vlCalculado from vlSaldo, vlDesconto, vlJuro or vlMulta.
''' </summary>
Public Class LancamentosAgrupadosRenegociacao
    Public Property xAtualizar As Boolean
    Public Property cdLancamento As Long
    Public Property dtEmissao As Date
    Public Property dtVencimento As Date
    Public Property nrDocumento As String
    Public Property nrParcela As Integer
    Public Property cdEntidade As Integer
    Public Property dsEntidade As String
    Public Property vlParcela As Decimal
    Public Property vlSaldo As Decimal
    Public Property vlDesconto As Decimal
    Public Property vlJuro As Decimal
    Public Property vlMulta As Decimal
    Public Property vlCalculado As Decimal
    Public Property cdFormaPagamento As Integer
    Public Property cdCarteira As Integer
    Public Property idParcela As Long
    Public Property numerosDocumentosParcelasAgrupadas As String
    ''' <summary>
    ''' Declared without New, so this stays Nothing until a caller assigns a list; adding to it
    ''' before that throws.
    ''' </summary>
    Public Property parcelas As List(Of Long)
End Class
