' Contract for a container that keeps entry lines in separate credit, debit and Dobrado lists,
' exposes their totals and difference, and supports validating, adding, removing one or many, and
' clearing lines.
Namespace Contabilidade.Interface

    Public Interface ILctoCtbQE
        Property Creditos As List(Of ILancamentoCtbQE)
        Property Debitos As List(Of ILancamentoCtbQE)
        Property Dobrados As List(Of ILancamentoCtbQE)
        ReadOnly Property TotalCreditos As Decimal

        ReadOnly Property TotalDebitos As Decimal
        ReadOnly Property TotalDiferenca As Decimal

        Function ValidarLancamento(Lancamento As ILancamentoCtbQE) As Boolean

        Sub AdicionarLancamento(NovoLancamento As ILancamentoCtbQE)

        Sub LimparTudo()

        Sub RemoverLancamento(Lancamento As ILancamentoCtbQE)

        Sub RemoverTodosLancamentos(Lancamentos As List(Of ILancamentoCtbQE))

    End Interface

End Namespace
