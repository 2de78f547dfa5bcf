''' <summary>
''' One product or service line of an entry being billed (frm_Importar_Lancamentos): what the order
''' holds and how much of it is billed, named as the import queries alias the columns.
''' </summary>
Public Class ItemLancamento
    Public Property CodigoLancamento As Integer
    Public Property Item As Integer
    Public Property CodigoMaterial As Integer?
    Public Property CodigoItem As Integer?
    Public Property CodigoItemServico As Integer?
    ''' <summary>True for a service line (X_SERVICO), False for a product line.</summary>
    Public Property Servico As Boolean
    Public Property ValorUnitario As Decimal
    Public Property ValorDesconto As Decimal
    Public Property ValorDescontoRateado As Decimal
    Public Property ValorTotal As Decimal
    Public Property ValorFrete As Decimal
    Public Property ValorOutras As Decimal
    Public Property Quantidade As Decimal
    Public Property QuantidadeFaturar As Decimal
End Class
