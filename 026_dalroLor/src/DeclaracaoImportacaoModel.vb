''' <summary>
''' Holds the header of an import declaration: supplier, carrier, branch, status, acquirer and
''' currency, clearance place and dates, transport and import mode, freight, insurance, weights,
''' fees and audit users. Each code field sits beside a separate description string. No logic links
''' a code to its description, so whoever fills the object must set both. The class only carries
''' values. The addition and item models refer back to a declaration through their own cdDeclaracao.
''' </summary>
Public Class DeclaracaoImportacaoModel
    Public Property id As Integer
    Public Property cdFornecedor As Integer
    Public Property dsFornecedor As String
    Public Property cdTransportador As Integer
    Public Property dsTransportador As String
    Public Property cdFilial As Integer
    Public Property dsFilial As String
    Public Property cdStatus As Integer
    Public Property dsStatus As String
    Public Property nrDi As String
    Public Property dtRegistro As DateTime
    Public Property dsLocalDesembaraco As String
    Public Property cdUfDesembaraco As Integer
    Public Property dsUfDesembaraco As String
    Public Property dtDesembaraco As DateTime
    Public Property nrViaTransporte As Integer
    Public Property vlAdicionalFrete As Decimal
    Public Property vlSiscomex As Decimal
    Public Property nrFormaImportacao As Integer
    Public Property cdAdquirente As Integer
    Public Property dsAdquirente As String
    Public Property cdMoeda As Integer
    Public Property dsMoeda As String
    Public Property vlFrete As Decimal
    Public Property vlSeguro As Decimal
    Public Property vlPesoLiquido As Decimal
    Public Property vlPesoBruto As Decimal
    Public Property vlTaxas As Decimal
    Public Property dsInformacaoComplementar As String
    Public Property cdUsuario As Integer
    Public Property dsUsuario As String
    Public Property cdUsuarioAt As Integer
    Public Property dsUsuarioAt As String
    Public Property dtCadastro As DateTime
    Public Property dtAtualizacao As DateTime
End Class
