' Holds the authorization protocol returned for an invoice: an access key, and protocol details
' that are created with every instance. nInfProt keeps the environment, application version, key,
' receipt time, protocol number, status code and reason as text, behind properties named after the
' tags.
Namespace _Importar_NFe
    Public Class nProtNFe
        ''' <summary>
        ''' This is created with the object, so Informacoes is not Nothing unless it is reassigned,
        ''' and callers can set its properties directly.
        ''' </summary>
        Public Informacoes As New nInfProt
        ''' <summary>
        ''' The property _nChave below wraps this field, which reverses the underscore convention
        ''' used elsewhere. This field is separate from Informacoes.chNFe, and nothing keeps the two
        ''' equal.
        ''' </summary>
        Public nChave As String

        ''<ns2:protNFe versao="1.10">
        ''   <ns2:infProt>
        ''      <ns2:tpAmb>2</ns2:tpAmb>
        ''      <ns2:verAplic>PE_PF_V3_01_08</ns2:verAplic>
        ''      <ns2:chNFe/>
        ''      <ns2:dhRecbto>2010-12-09T11:37:49-02:00</ns2:dhRecbto>
        ''      <ns2:nProt/>
        ''      <ns2:digVal/>
        ''      <ns2:cStat>100</ns2:cStat>
        ''      <ns2:xMotivo>Autorizado o uso da NF-e</ns2:xMotivo>
        ''   </ns2:infProt>
        ''</ns2:protNFe>

        Public Property _nChave() As String
            Get
                Return Me.nChave
            End Get
            Set(ByVal Value As String)
                Me.nChave = Value
            End Set
        End Property

    End Class

    Public Class nInfProt
        ''' <summary>
        ''' Assigning 0 to this String stores "0", while the other fields start as "", so an unset
        ''' environment reads "0".
        ''' </summary>
        Private tipoAmbiente As String = 0
        Private versaoAplicacao As String = ""
        Private chaveNFe As String = ""
        Private dataRecebimento As String = ""
        Private numeroProtocolo As String = ""
        Private codigoStatus As String = ""
        Private motivo As String = ""

        Public Property tpAmb As String
            Get
                Return tipoAmbiente
            End Get
            Set(value As String)
                tipoAmbiente = value
            End Set
        End Property

        Public Property verAplic As String
            Get
                Return versaoAplicacao
            End Get
            Set(value As String)
                versaoAplicacao = value
            End Set
        End Property

        Public Property chNFe As String
            Get
                Return chaveNFe
            End Get
            Set(value As String)
                chaveNFe = value
            End Set
        End Property

        ''' <summary>
        ''' The receipt time is kept as text with its offset included; no date parsing happens here.
        ''' </summary>
        Public Property dhRecbto As String
            Get
                Return dataRecebimento
            End Get
            Set(value As String)
                dataRecebimento = value
            End Set
        End Property

        Public Property nProt As String
            Get
                Return numeroProtocolo
            End Get
            Set(value As String)
                numeroProtocolo = value
            End Set
        End Property

        ''' <summary>
        ''' The status code is text, so comparing it against a code such as "100" is a string
        ''' comparison.
        ''' </summary>
        Public Property cStat As String
            Get
                Return codigoStatus
            End Get
            Set(value As String)
                codigoStatus = value
            End Set
        End Property

        Public Property xMotivo As String
            Get
                Return motivo
            End Get
            Set(value As String)
                motivo = value
            End Set
        End Property

    End Class
End Namespace
