' Holds shared state, as protected auto-properties, for classes that inherit PropriedadesGeralDDA;
' nothing here reads or writes them, so all behavior lives in subclasses. Each instance gets its
' own StringBuilder for gathering text, a group of UInt32 counters that start at 1, and Decimal
' sums that start at 0. Most data values are kept as String, so no parsing or numeric checks
' happen at this level.
Namespace DadosComplexosGeralQUAREREX

  ''' <summary>
  ''' There is no constructor or method, and since every member is Protected, only derived classes
  ''' can reach these values.
  ''' </summary>
  Public Class PropriedadesGeralDDA

    Protected Property BancoRemessa As BancoDDA
    ''' <summary>
    ''' New creates a fresh, empty StringBuilder per instance, so accumulated text is never shared
    ''' between objects.
    ''' </summary>
    Protected Property TextoRemessa As New System.Text.StringBuilder

    ''' <summary>
    ''' These counters are unsigned, so with VB's default overflow checks, assigning a negative
    ''' value throws an OverflowException.
    ''' </summary>
    Protected Property TipoRegistro As UInt32
    Protected Property RegistroOpcional As UInt32
    ''' <summary>
    ''' A Char holds exactly one character, unlike the String properties around it.
    ''' </summary>
    Protected Property TipoOperacao As Char

    Protected Property NumeroVersaoLote As String
    Protected Property CodigoSegmento As Char
    Protected Property NrConvenioBanco As String
    Protected Property NrAgenciaEmpresa As String
    Protected Property NrAgenciaDvEmpresa As String
    Protected Property NrContaCorrenteEmpresa As String
    Protected Property NrContaCorrenteDvEmpresa As String
    Protected Property DvAgenciaOuConta As String
    Protected Property DsNomeEmpresa As String
    Protected Property CpfCnpj As String
    Protected Property NrInscricaoEmpresa As String
    Protected Property NrInscricaoFornecedor As String
    Protected Property DsEnderecoEmpresa As String
    Protected Property NrNumeroEmpresa As String
    Protected Property DsComplementoEmpresa As String
    Protected Property DsCidade As String
    Protected Property NrCepEmpresa As String
    Protected Property DsUfEmpresa As String
    Protected Property FormaPagamentoDda As String


    Protected Property NrBancoFornecedor As String
    Protected Property NrAgenciaFornecedor As String
    Protected Property NrContaFornecedor As String
    Protected Property DsFornecedor As String

    Protected Property CdId As String
    Protected Property DigitoVerificadorConta As String

    Protected Property DataVencimento As String
    Protected Property DataPagamento As String
    Protected Property ValorParcela As String
    Protected Property CpfCpnjFornecedor As String

    Protected Property DsEnderecoFornecedor As String
    Protected Property NrNumeroFornecedor As String
    Protected Property DsComplementoFornecedor As String
    Protected Property DsBairroFornecedor As String
    Protected Property DsCidadeFornecedor As String
    Protected Property NrCepFornecedor As String
    Protected Property DsUfFornecedor As String

    Protected Property DtVencimento As String
    Protected Property DsCodigoDeBarras As String
    Protected Property VlMultaCalculado As String
    Protected Property VlJurosCalculado As String

    Protected Property TipoInscricaoFavorecido As String
    Protected Property TipoInscricaoFornecedor As String
    Protected Property BacenFornecedor As String
    Protected Property DtEmissao As String


    Protected Property NrDocumento As String
    Protected Property VlTitulo As String
    Protected Property VlParcela As String
    Protected Property CodigoReceita As String


    Protected Property DsLinhaDigitavel As String


    Protected Property Sequencial As String
    Protected Property ContaParcela As String
    Protected Property ModalidadeParcela As String

    ''' <summary>
    ''' Every sequence counter starts at 1, so the first read gives 1 without any prior increment;
    ''' being UInt32, decrementing one below 0 overflows.
    ''' </summary>
    Protected Property SequencialLoteAB As UInt32 = 1
    Protected Property SequencialLoteJ As UInt32 = 1
    Protected Property SequencialLoteJ52 As UInt32 = 1
    Protected Property SequencialLoteN As UInt32 = 1
    Protected Property SequencialLoteO As UInt32 = 1

    Protected Property SequencialLoteArquivo As UInt32 = 1
    Protected Property SequencialTrailer As UInt32 = 1
    Protected Property SequencialLoteTed As UInt32 = 1
    Protected Property SequencialLoteBoleto As UInt32 = 1
    ''' <summary>
    ''' Somatoria is a String, separate from the Decimal sums below.
    ''' </summary>
    Protected Property Somatoria As String

    ''' <summary>
    ''' Decimal sums avoid binary rounding, so adding 0.10 ten times gives exactly 1.00; each sum
    ''' starts at 0 per instance.
    ''' </summary>
    Protected Property SomaLoteA As Decimal = 0
    Protected Property SomaLoteJ As Decimal = 0
    Protected Property SomaLoteN As Decimal = 0
    Protected Property SomaLoteO As Decimal = 0

  End Class

End Namespace
