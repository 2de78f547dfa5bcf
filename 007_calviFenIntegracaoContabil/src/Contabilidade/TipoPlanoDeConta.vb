' Account kinds Normal, Cliente and Fornecedor, implicitly numbered 0, 1 and 2.
Imports System.ComponentModel
Namespace Contabilidade

    Public Enum TipoPlanoDeConta
        <Description("Conta Normal")> Normal
        <Description("Cliente")> Cliente
        <Description("Fornecedor")> Fornecedor
    End Enum

End Namespace
