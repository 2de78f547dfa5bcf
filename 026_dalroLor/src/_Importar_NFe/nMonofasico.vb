' Holds the single-phase fuel tax data of one invoice item: a biofuel share, product and operation
' codes, a material description, the fuel origin and state, and four value-and-percentage pairs of
' ICMS figures. Each datum is a public field that a shorter-named property reads and writes, so
' both names reach the same storage.
Namespace _Importar_NFe
    Public Class nMonofasico
        ''' <summary>
        ''' Numeric fields are given the number 0, which is stored as "0". Descriptive fields and
        ''' the product code start as "".
        ''' </summary>
        Public percentualBioCombustivel As String = 0
        ''' <summary>
        ''' This code starts as "0" while the product code below starts as "", so an unset code
        ''' reads differently depending on which one is asked for.
        ''' </summary>
        Public codigoOperacaoProducaoANP As String = 0
        Public descricaoMaterialANP As String = ""
        Public codigoOrigemCombustivel As String = 0
        ''' <summary>
        ''' The ICMS figures come in value and percentage pairs: subject to retention, retained
        ''' earlier, deferred, and single-phase.
        ''' </summary>
        Public valorIcmsSujeitoRetencao As String = 0
        Public percentualIcmsSujeitoRetencao As String = 0
        Public valorIcmsRetidoAnteriormente As String = 0
        Public percentualIcmsRetidoAnteriormente As String = 0
        Public valorIcmsDiferido As String = 0
        Public percentualIcmsDiferido As String = 0
        Public valorIcmsMono As String = 0
        Public percentualICMSMono As String = 0
        Public descricaoUFOrigem As String = ""
        Public codigoProdutoANP As String = ""

        ''' <summary>
        ''' No setter in this class checks for Nothing, so assigning Nothing replaces the default.
        ''' Code that builds text from these fields must allow for Nothing.
        ''' </summary>
        Public Property prBioCombustivel() As String
            Get
                Return Me.percentualBioCombustivel
            End Get
            Set(ByVal Value As String)
                Me.percentualBioCombustivel = Value
            End Set
        End Property

        Public Property cdOperacaoProducaoANP() As String
            Get
                Return Me.codigoOperacaoProducaoANP
            End Get
            Set(ByVal Value As String)
                Me.codigoOperacaoProducaoANP = Value
            End Set
        End Property

        ''' <summary>
        ''' The properties are not in the same order as the fields. Each property still maps to the
        ''' field named in its getter; for example, cdProdutoANP maps to codigoProdutoANP.
        ''' </summary>
        Public Property cdProdutoANP() As String
            Get
                Return Me.codigoProdutoANP
            End Get
            Set(ByVal Value As String)
                Me.codigoProdutoANP = Value
            End Set
        End Property

        Public Property dsMaterialANP() As String
            Get
                Return Me.descricaoMaterialANP
            End Get
            Set(ByVal Value As String)
                Me.descricaoMaterialANP = Value
            End Set
        End Property

        Public Property cdOrigemCombustivel() As String
            Get
                Return Me.codigoOrigemCombustivel
            End Get
            Set(ByVal Value As String)
                Me.codigoOrigemCombustivel = Value
            End Set
        End Property

        Public Property vlIcmsSujeitoRetencao() As String
            Get
                Return Me.valorIcmsSujeitoRetencao
            End Get
            Set(ByVal Value As String)
                Me.valorIcmsSujeitoRetencao = Value
            End Set
        End Property

        Public Property prIcmsSujeitoRetencao() As String
            Get
                Return Me.percentualIcmsSujeitoRetencao
            End Get
            Set(ByVal Value As String)
                Me.percentualIcmsSujeitoRetencao = Value
            End Set
        End Property

        Public Property vlIcmsRetidoAnteriormente() As String
            Get
                Return Me.valorIcmsRetidoAnteriormente
            End Get
            Set(ByVal Value As String)
                Me.valorIcmsRetidoAnteriormente = Value
            End Set
        End Property

        Public Property prIcmsRetidoAnteriormente() As String
            Get
                Return Me.percentualIcmsRetidoAnteriormente
            End Get
            Set(ByVal Value As String)
                Me.percentualIcmsRetidoAnteriormente = Value
            End Set
        End Property

        Public Property vlIcmsDiferido() As String
            Get
                Return Me.valorIcmsDiferido
            End Get
            Set(ByVal Value As String)
                Me.valorIcmsDiferido = Value
            End Set
        End Property

        Public Property prIcmsDiferido() As String
            Get
                Return Me.percentualIcmsDiferido
            End Get
            Set(ByVal Value As String)
                Me.percentualIcmsDiferido = Value
            End Set
        End Property

        ''' <summary>
        ''' Values are kept as text exactly as supplied. Percentages are not divided by 100, and
        ''' values are not rounded.
        ''' </summary>
        Public Property vlIcmsMono() As String
            Get
                Return Me.valorIcmsMono
            End Get
            Set(ByVal Value As String)
                Me.valorIcmsMono = Value
            End Set
        End Property

        Public Property prIcmsMono() As String
            Get
                Return Me.percentualICMSMono
            End Get
            Set(ByVal Value As String)
                Me.percentualICMSMono = Value
            End Set
        End Property

        ''' <summary>
        ''' The state is stored as the text given and is never checked against a list of states.
        ''' </summary>
        Public Property dsUFOrigem() As String
            Get
                Return Me.descricaoUFOrigem
            End Get
            Set(ByVal Value As String)
                Me.descricaoUFOrigem = Value
            End Set
        End Property
    End Class
End Namespace
