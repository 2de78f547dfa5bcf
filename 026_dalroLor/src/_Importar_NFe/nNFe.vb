Namespace _Importar_NFe
    ''' <summary>
    ''' One document in the NF-e import list (frm_Importar_NFe.dgv_Pesquisa): the properties are the
    ''' grid's DataPropertyNames, which the header-click sort reads by name, followed by the document
    ''' data the import writes (parties, carrier, totals, instalments).
    ''' </summary>
    Public Class nNFe
        Public Property X_IMPORTAR As Boolean
        Public Property DS_DESTINO As String
        Public Property nNF As String
        Public Property CodigoLancamento As String
        Public Property dEmi As String
        Public Property xNomeEmitente As String
        Public Property xNomeDestinatario As String
        Public Property xUFDestinatario As String
        Public Property nChave As String
        Public Property tpNF As String
        Public Property indPag As String
        Public Property vTotal As String
        Public Property xmlNFe As System.Xml.Linq.XElement
        Public Property xImportado As String
        ' Document data the import writes to the temporary tables.
        Public Property cNF As String
        Public Property serie As String
        Public Property dSaiEnt As String
        Public Property modFrete As String
        Public Property infAdic As String
        Public Property Emitente As New nEmitente
        Public Property Destinatario As New nEmitente
        Public Property Transportador As New nTransportador
        Public Property Total As New nTotal
        Public Property Duplicata_Lista As New List(Of nDuplicata)
        ' Entity codes found or registered for the emitter and the recipient.
        Public Property cFornecedor As String
        Public Property cCliente As String
    End Class
End Namespace
