''' <summary>
''' Holds one addition of an import declaration: manufacturer, drawback number, discount, net
''' weight, notes and audit fields. It also holds a calculation base, a rate and an amount for II,
''' IPI, COFINS, PIS and antidumping. Nothing here computes or checks these, so an amount need not
''' equal its base times its rate. Callers must keep each group consistent.
''' </summary>
Public Class DeclaracaoImportacaoAdicaoModel
    Public Property id As Integer
    Public Property cdDeclaracao As Integer
    Public Property nrAdicao As Integer
    Public Property cdFabricante As Integer
    Public Property dsFabricante As String
    Public Property nrDrawback As String
    Public Property vlDeconto As Decimal
    Public Property vlPesoLiquido As Decimal
    Public Property vlBCII As Decimal
    Public Property prBCII As Decimal
    Public Property vlII As Decimal
    Public Property vlBCIPI As Decimal
    Public Property prIPI As Decimal
    Public Property vlIPI As Decimal
    Public Property vlBCCofinfs As Decimal
    Public Property prCofins As Decimal
    Public Property vlCofins As Decimal
    Public Property vlBCPIS As Decimal
    Public Property prPIS As Decimal
    Public Property vlPIS As Decimal
    Public Property vlBaseCalculoAntidumping As Decimal
    Public Property prAntidumping As Decimal
    Public Property vlAntidumping As Decimal
    Public Property dsObs As String
    Public Property cdUsuario As Integer
    Public Property dsUsuario As String
    Public Property cdUsuarioAt As Integer
    Public Property dsUsuarioAt As String
    Public Property dtCadastro As DateTime
    Public Property dtAtualizacao As DateTime
End Class
