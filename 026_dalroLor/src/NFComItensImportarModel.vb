' Wraps one parsed NFCom item. The unit value, quantity, total and CFOP are read straight from it,
' while the system item, nature, conversion and tax-rate fields are filled in by callers for
' mapping.
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom

Public Class NFComItensImportarModel
    Public ReadOnly Property XmlItem As NFComItem
    Public Property ContadorItem As Integer
    Public Property CodigoItem As String
    Public Property DescricaoItem As String
    Public Property CodigoItemSistema As String
    Public Property DescricaoItemSistema As String
    Public Property CodigoNatureza As String
    Public Property DescricaoNatureza As String
    Public Property CodigoUnidadeConversao As String
    Public Property NumeroFatorConversao As Decimal
    Public Property DescricaoUnidadeMedida As String
    Public Property AliquotaICMS As Decimal
    Public Property AliquotaPIS As Decimal
    Public Property AliquotaCOFINS As Decimal
    Public Property AliquotaReducaoICMS As Decimal
    Public ReadOnly Property ValorUnitario As Decimal
        Get
            Return XmlItem.ValorUnitario
        End Get
    End Property

    Public ReadOnly Property Quantidade As Decimal
        Get
            Return XmlItem.QuantidadeFaturada
        End Get
    End Property

    ''' <summary>
    ''' Read from the XML, not computed, so it may differ from ValorUnitario times Quantidade.
    ''' </summary>
    Public ReadOnly Property ValorTotal As Decimal
        Get
            Return XmlItem.ValorTotal
        End Get
    End Property
    Public ReadOnly Property CFOP As String
        Get
            Return XmlItem.CFOP
        End Get
    End Property

    ''' <summary>
    ''' The only place XmlItem can be set. Passing Nothing makes the pass-through getters throw.
    ''' </summary>
    Public Sub New(xmlItem As NFComItem)
        _XmlItem = xmlItem
    End Sub
End Class
