' Holds one financial detail entry whose setters check maximum lengths before storing values. Most
' string and integer setters pass the incoming value to ValidaCampo, which measures its text form
' and throws when it is longer than the given limit. When a check throws, the previous field value
' stays in place. NrCpfCnpj also normalizes its input: punctuation is stripped, the digits are
' zero-padded to 11 or 14, and a formatting mask is applied before storing. The Double and Date
' properties and Identificador are stored without any check.
Imports nMivorio.Tools
Public Class DetalhamentoFinanceiro

#Region "Atributos"
    ''<id>C(1)</id>
    Private _Id As String
    ''<NrCpfCnpj>C(14/18/20)</NrCpfCnpj>
    Private _NrCpfCnpj As String
    ''<ContaCorrente>C(5)</ContaCorrente>
    Private _ContaCorrente As Integer = 0
    ''<HistoricoContabil>C(5)</HistoricoContabil>
    Private _HistoricoContabil As Integer = 0
    ''<ContaContabil>C(9)</ContaContabil>
    Private _ContaContabil As Integer = 0
    ''<NrDocumento>C(9)</NrDocumento>
    Private _NrDocumento As Integer
    ''<NrParcela>C(4)</NrParcela>
    Private _NrParcela As Integer
    ''<VlPagamento>C(15,6)</VlPagamento>
    Private _VlPagamento As Double
    ''<VlJuro>C(15,6)</VlJuro>
    Private _VlJuro As Double = 0
    ''<VlDesconto>C(15,6)</VlDesconto>
    Private _VlDesconto As Double = 0
    ''<DtPagamento>C(8)</DtPagamento>
    Private _DtPagamento As Date
    ''<Especie>C(10)</Especie>
    Private _Especie As String
    ''<Identificador>C(1)</Identificador>
    Private _Identificador As Integer = 0
#End Region

#Region "Propriedades"

    ''' <summary>
    ''' The limit is one character; Nothing makes ValidaCampo throw instead of being stored.
    ''' </summary>
    Public Property Id() As String
        Get
            Return _Id
        End Get
        Set(ByVal value As String)
            Call ValidaCampo(value, 1)
            _Id = value
        End Set
    End Property
    Public Property NrCpfCnpj() As String
        Get
            Return _NrCpfCnpj
        End Get
        Set(ByVal value As String)
            ' The length check runs on the raw input, so up to 20 characters including punctuation
            ' are accepted before stripping.
            Call ValidaCampo(value, 20)

            value = value.Replace(".", "").Replace("-", "").Replace("/", "")
            ' Values of 11 or fewer characters are left-padded to 11, longer ones to 14; e.g.
            ' "12.345.678/0001-95" strips to "12345678000195" (14) and "1234567890" pads to
            ' "01234567890". Digits beyond 14 are not trimmed.
            value = If(value.Length <= 11, value.PadLeft(11, "0"c), value.PadLeft(14, "0"c))

            ' The padded length picks the mask: 11 characters get the "###.###.###-##" pattern and
            ' longer values the "##.###.###/####-##" pattern, so the field always holds the masked
            ' form, never bare digits.
            _NrCpfCnpj = If(value.Length <= 11, value.SetMascara("###.###.###-##"), value.SetMascara("##.###.###/####-##"))
        End Set
    End Property
    Public Property ContaCorrente() As Integer
        Get
            Return _ContaCorrente
        End Get
        Set(ByVal value As Integer)
            ' Integers are checked by the length of their decimal text, including any minus sign:
            ' 12345 passes the limit of 5, while 123456 and -12345 throw.
            Call ValidaCampo(value, 5)
            _ContaCorrente = value
        End Set
    End Property
    Public Property HistoricoContabil() As Integer
        Get
            Return _HistoricoContabil
        End Get
        Set(ByVal value As Integer)
            Call ValidaCampo(value, 5)
            _HistoricoContabil = value
        End Set
    End Property
    Public Property ContaContabil() As Integer
        Get
            Return _ContaContabil
        End Get
        Set(ByVal value As Integer)
            ' The same text-length rule applies with a 9-character limit, which NrDocumento
            ' shares.
            Call ValidaCampo(value, 9)
            _ContaContabil = value
        End Set
    End Property
    Public Property NrDocumento() As Integer
        Get
            Return _NrDocumento
        End Get
        Set(ByVal value As Integer)
            Call ValidaCampo(value, 9)
            _NrDocumento = value
        End Set
    End Property
    Public Property NrParcela() As Integer
        Get
            Return _NrParcela
        End Get
        Set(ByVal value As Integer)
            ' With a 4-character limit, 9999 is the largest positive value accepted.
            Call ValidaCampo(value, 4)
            _NrParcela = value
        End Set
    End Property
    Public Property VlPagamento() As Double
        Get
            Return _VlPagamento
        End Get
        Set(ByVal value As Double)
            _VlPagamento = value
        End Set
    End Property
    Public Property VlJuro() As Double
        Get
            Return _VlJuro
        End Get
        Set(ByVal value As Double)
            _VlJuro = value
        End Set
    End Property
    Public Property VlDesconto() As Double
        Get
            Return _VlDesconto
        End Get
        Set(ByVal value As Double)
            _VlDesconto = value
        End Set
    End Property
    Public Property DtPagamento() As Date
        Get
            Return _DtPagamento
        End Get
        Set(ByVal value As Date)
            _DtPagamento = value
        End Set
    End Property
    Public Property Especie() As String
        Get
            Return _Especie
        End Get
        Set(ByVal value As String)
            Call ValidaCampo(value, 10)
            _Especie = value
        End Set
    End Property
    Public Property Identificador() As Integer
        Get
            Return _Identificador
        End Get
        Set(ByVal value As Integer)
            _Identificador = value
        End Set
    End Property

#End Region

#Region "Métodos e Funções"

    ''' <summary>
    ''' Valida se o tamanho dos campos do tipo string são maiores que o permitido.
    ''' </summary>
    ''' <param name="Campo">Informar o valor do Campo a ser testado</param>
    ''' <param name="Tamanho">Informar o Tamanho máximo que o campo pode ter</param>
    Protected Sub ValidaCampo(ByVal Campo As Object, ByVal Tamanho As Integer)
        Try
            ' Campo.ToString is used for every type, so numbers are compared by digit count, and
            ' Nothing fails on the call itself. Both failures land in the Catch below.
            If Campo.ToString.Length > Tamanho Then Throw New Exception("Campo é maior do que o permitido.")
        Catch ex As Exception
            ' Any failure, oversize or otherwise, is rethrown as a plain Exception with the caught
            ' message and the caught exception's InnerException. Callers see "Campo é maior do que
            ' o permitido." for oversize input.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Sub

#End Region

End Class
