''' <summary>
''' One NFC-e (model 65) in the NFC-e import screen: its key, the parties and the document read.
''' </summary>
Public Class nNFCe
    Public Property nChave As String
    Public Property Emitente As New _Importar_NFe.nEmitente
    Public Property Destinatario As New _Importar_NFe.nEmitente
    Public Property xmlNfce As System.Xml.Linq.XElement
End Class

''' <summary> One item of an NFC-e, tied to its note by nChave. </summary>
Public Class nProdutosNFCe
    Public Property nChave As String
End Class

''' <summary> One payment (pag/detPag) of an NFC-e, tied to its note by nChave. </summary>
Public Class nPagamentoNFCe
    Public Property nChave As String
End Class
