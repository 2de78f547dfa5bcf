' Classifies the entity of a specific chart of accounts, using 1 for client, -1 for supplier and 0
' for undefined.
Imports System.ComponentModel
Namespace Contabilidade

    Public Enum TipoDeEntidade

        <Description("Plano Específico de Contas Cliente")> Cliente = 1
        <Description("Plano Específico de Contas Fornecedor")> Fornecedor = -1
        <Description("Plano Específico de Contas Sem Definição")> Indefinida = 0

    End Enum

End Namespace
