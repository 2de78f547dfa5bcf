' Wraps a parsed NFCom header for import screens. The number, emission date, access key and total
' are read-only pass-throughs to the wrapped header. Selection, destination, entry code and
' supplier fields are set by callers.
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom

Public Class NFComImportarModel
    Public ReadOnly Property Xml As NFComCabecalho
    Public Property Contador As Integer
    Public Property Selecionar As Boolean
    Public Property Destino As String
    ''' <summary>
    ''' Nullable, so Nothing can mean no entry code is assigned.
    ''' </summary>
    Public Property CodigoLancamento As Integer?
    Public Property CodigoFornecedor As Integer
    Public Property NomeFornecedor As String


    Public ReadOnly Property NumeroDocumento As String
        Get
            Return Xml.NumeroDocumento
        End Get
    End Property

    Public ReadOnly Property DataEmissao As Date
        Get
            Return Xml.DataEmissao
        End Get
    End Property

    Public ReadOnly Property ChaveAcesso As String
        Get
            Return Xml.ChaveAcesso
        End Get
    End Property


    Public ReadOnly Property ValorTotalNota As Decimal
        Get
            Return Xml.Total.ValorTotalNota
        End Get
    End Property

    ''' <summary>
    ''' Not created by the constructor, so it stays Nothing until a caller assigns a list.
    ''' </summary>
    Public Property Itens As List(Of NFComItensImportarModel)

    ''' <summary>
    ''' Sets the backing field because a ReadOnly auto-property can only be assigned here. A Nothing
    ''' argument makes every pass-through getter throw a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal xml As NFComCabecalho)
        Me._Xml = xml
    End Sub
End Class
