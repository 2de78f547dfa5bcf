' Kinds of entry line: Indefinido is -1 and Dobrado 0, so Credito and Debito take 1 and 2
' implicitly.
Imports System.ComponentModel

Namespace Contabilidade

    Public Enum TipoDeLancamento
        <Description("Lançamento Indefinido")> Indefinido = -1
        <Description("Lançamento Dobrado")> Dobrado = 0
        <Description("Lançamento de Crédito")> Credito
        <Description("Lançamento de Débito")> Debito
    End Enum

End Namespace
