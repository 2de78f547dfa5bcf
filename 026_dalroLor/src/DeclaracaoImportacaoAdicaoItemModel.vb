''' <summary>
''' Holds one item line of an import declaration addition, linked by the same cdDeclaracao and
''' nrAdicao keys that the addition model carries, plus material, lot, warehouse, unit and tax data.
''' Most members are plain properties that callers set. vlTotal is the only derived value: it is
''' computed on each read as vlUnitario times nrQuantidade, rounded to two places with
''' Decimal.Round's default to-even rounding. For example, 2.5 times 0.05 gives 0.125, which rounds
''' to 0.12, not 0.13. vlTotal cannot be assigned, so changing either factor changes the total.
''' </summary>
Public Class DeclaracaoImportacaoAdicaoItemModel
    Private _vlTotal As Decimal

    Public Property id As Integer
    Public Property cdDeclaracao As Integer
    Public Property nrAdicao As Integer
    Public Property nrItemAdicao As Integer
    Public Property cdIdentificacao As String
    Public Property cdItem As Integer
    Public Property cdMaterial As Integer
    Public Property dsMaterial As String
    Public Property cdNatureza As Integer
    Public Property dsNatureza As String
    Public Property nrQuantidade As Decimal
    Public Property cdUnidadeMedida As Integer
    Public Property dsUnidadeMedida As String
    Public Property cdUnidadeConversao As Integer
    Public Property cdLote As Integer
    Public Property dsLote As String
    Public Property cdAlmoxarifado As Integer
    Public Property dsAlmoxarifado As String
    Public Property dsUnidadeConversao As String
    Public Property vlUnitario As Decimal
    Public ReadOnly Property vlTotal As Decimal
        Get
            Return Decimal.Round(vlUnitario * Me.nrQuantidade, 2)
        End Get
    End Property
    Public Property vlPesoLiquido As Decimal
    Public Property vlPrIcms As Decimal
    Public Property vlBaseICMS As Decimal
    Public Property vlBaseICMSST As Decimal
    Public Property vlICMS As Decimal
    Public Property vlICMSST As Decimal
    Public Property cdUsuario As Integer
    Public Property dsUsuario As String
    Public Property cdUsuarioAt As Integer
    Public Property dsUsuarioAt As String
    Public Property dtCadastro As DateTime
    Public Property dtAtualizacao As DateTime
    Public Property ipiRegimeTributacao As Boolean
    Public Property pisCofinsRegimeTributacao As Boolean
    Public Property iiRegimeTributacao As Boolean
End Class
