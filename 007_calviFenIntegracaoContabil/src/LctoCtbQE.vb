' Holds the lines of one accounting entry in three lists, Dobrados, Creditos and Debitos, chosen
' by each line's TipoLancamento. AdicionarLancamento validates a line and routes it into its list,
' RemoverLancamento and RemoverTodosLancamentos route removals the same way, and LimparTudo
' empties all three. Totals are recomputed from the lists on every read, with Dobrado values
' counted on both sides, so TotalDiferenca reflects only plain credits against plain debits. Each
' public method rewraps a failure in a plain Exception whose message names the module, the method
' and a source line number.
Imports calviFen.IntegracaoContabil.Contabilidade.[Interface]
Imports System.ComponentModel
Imports calviFen.IntegracaoContabil.Contabilidade
Imports System.Reflection
Imports calviFen.Tools

Public Class LctoCtbQE : Implements ILctoCtbQE
    ''' <summary>
    ''' CalcularTotal, RemoverLancamento and RemoverTodosLancamentos reassign this with the
    ''' exception's stack trace before building their error texts; AdicionarLancamento and
    ''' LimparTudo declare a local of the same name that shadows it.
    ''' </summary>
    Private st As New StackTrace(True)

    ''' <summary>
    ''' The three lists are publicly settable; a list replaced by Nothing totals zero, but adding,
    ''' removing or clearing on it fails and surfaces as the wrapped Exception.
    ''' </summary>
    <Description("Lista de Lançamentos de Créditos")>
    Public Property Creditos As List(Of ILancamentoCtbQE) Implements ILctoCtbQE.Creditos

    <Description("Lista de Lançamentos de Débitos")>
    Public Property Debitos As List(Of ILancamentoCtbQE) Implements ILctoCtbQE.Debitos
    <Description("Lista de Lançamentos Dobrados")>
    Public Property Dobrados As List(Of ILancamentoCtbQE) Implements ILctoCtbQE.Dobrados

    ''' <summary>
    ''' Retorna; Total de Créditos.
    ''' </summary>
    <Description("Total de Créditos")>
    ReadOnly Property TotalCreditos As Decimal Implements ILctoCtbQE.TotalCreditos
        Get
            ' A Dobrado line stands on both sides at once, so its value is added here and again in
            ' TotalDebitos.
            Return CalcularTotal(Dobrados) + CalcularTotal(Creditos)
        End Get
    End Property

    ''' <summary>
    ''' Retorana: Total de Débitos.
    ''' </summary>
    <Description("Total de Débitos")>
    ReadOnly Property TotalDebitos As Decimal Implements ILctoCtbQE.TotalDebitos
        Get
            Return CalcularTotal(Dobrados) + CalcularTotal(Debitos)
        End Get
    End Property

    ''' <summary>
    ''' Retorna: Diferença de Créditos e Débitos.
    ''' </summary>
    ReadOnly Property TotalDiferenca As Decimal Implements ILctoCtbQE.TotalDiferenca
        Get
            Return CalcularDiferenca()
        End Get
    End Property

    ''' <summary>
    ''' The lists must exist before any add, remove or clear, since those methods call the List
    ''' members directly without checking for Nothing.
    ''' </summary>
    Sub New()
        Inicializar()
    End Sub

    ''' <summary>
    ''' Inicializa Objetos e Propriedades.
    ''' </summary>
    Private Sub Inicializar()
        Me.Dobrados = New List(Of ILancamentoCtbQE)
        Me.Creditos = New List(Of ILancamentoCtbQE)
        Me.Debitos = New List(Of ILancamentoCtbQE)
    End Sub

    ''' <summary>
    ''' Procesa e Valida o Lançamento informado.
    ''' </summary>
    ''' <param name="Lancamento"></param>
    ''' <returns></returns>
    Private Function ValidarLancamento(Lancamento As ILancamentoCtbQE) As Boolean Implements ILctoCtbQE.ValidarLancamento
        ' Private but reachable through an ILctoCtbQE reference, because it implements the
        ' interface member. It returns True only for Dobrado, Credito and Debito; Indefinido or
        ' any other value leaves False, which makes AdicionarLancamento throw. A Nothing argument
        ' throws NullReferenceException, which the Catch rewraps.
        Dim RetornoValidacao As Boolean = False

        Try
            If IsNothing(Lancamento) Then : Throw New NullReferenceException("O Lançamento não pode ser inserido.") : End If
            If Lancamento.TipoLancamento = TipoDeLancamento.Dobrado Then
                ' Regras de Lancamento Dobrado
                RetornoValidacao = True
            ElseIf Lancamento.TipoLancamento = TipoDeLancamento.Credito Then
                ' Regras de Lancamento a Credito
                RetornoValidacao = True
            ElseIf Lancamento.TipoLancamento = TipoDeLancamento.Debito Then
                ' Regras de Lancamento a Debito
                RetornoValidacao = True
            End If

        Catch ex As Exception
            ' Rewrapping turns every failure into a plain Exception with the same message, so
            ' callers cannot catch NullReferenceException by type; the original stays in
            ' InnerException.
            Throw New Exception(ex.Message, ex)
        End Try

        Return RetornoValidacao
    End Function

    ''' <summary>
    ''' Calcula a diferença entre Créditos e Débitos.
    ''' </summary>
    ''' <returns>Decimal: Diferença entre Créditos e Débitos</returns>
    Private Function CalcularDiferenca() As Decimal
        ' Example: Dobrados 100, Creditos 40 and Debitos 25 give TotalCreditos 140 and
        ' TotalDebitos 125, so the result is 15. The Dobrado 100 cancels out, and a positive
        ' result means credits exceed debits.
        Return Me.TotalCreditos - Me.TotalDebitos
    End Function

    ''' <summary>
    ''' Calcula o Total de Lançamentos
    ''' </summary>
    ''' <param name="Lancamentos"></param>
    ''' <returns></returns>
    Private Function CalcularTotal(Lancamentos As List(Of ILancamentoCtbQE)) As Decimal

        Dim TotalDebCre As Decimal = 0D

        Try

            ' Nothing or an empty list gives 0 without looping.
            If Not IsNothing(Lancamentos) AndAlso Lancamentos.Count > 0 Then
                TotalDebCre += ProcessarTotais(Lancamentos)
            End If

        Catch ex As Exception

            st = New StackTrace(ex, True)
            ' This text is fixed, so the cause appears only in InnerException. Frame 0 is where
            ' the exception was thrown, and GetFileLineNumber returns 0 when no debug symbols are
            ' available.
            Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString & "." & vbCrLf & "Ao executar o método: " & GetType(LctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: 'Ocorreu um erro ao tentar calcular o valor dos lançamentos.'" & " Linha: " & st.GetFrame(0).GetFileLineNumber().ToString, ex)

        End Try

        Return TotalDebCre
    End Function

    ''' <summary>
    ''' Plain sum of Vl_Lancamento with no sign handling, so a negative value lowers its side's
    ''' total; a Nothing element or a Decimal overflow throws, and CalcularTotal wraps the error.
    ''' </summary>
    Private Function ProcessarTotais(Lancamentos As List(Of ILancamentoCtbQE)) As Decimal
        Dim Total As Decimal = 0D
        For Each Lcto As ILancamentoCtbQE In Lancamentos
            Total += Lcto.Vl_Lancamento
        Next
        Return Total
    End Function

    ''' <summary>
    ''' Adiciona um Novo Lançamento.
    ''' </summary>
    ''' <param name="NovoLcto"></param>
    Public Sub AdicionarLancamento(NovoLcto As ILancamentoCtbQE) Implements ILctoCtbQE.AdicionarLancamento

        Try

            ' For Nothing the validator throws before this test; for Indefinido it returns False,
            ' and this message names Cd_Lancamento. Either way the Catch below wraps the error.
            If Not Me.ValidarLancamento(NovoLcto) Then
                Throw New Exception("Falha ao validar o Lançamento: " & NovoLcto.Cd_Lancamento.ToString & ".")
            End If

            ' No duplicate check is made, so adding the same line twice puts it in its list twice
            ' and counts its value twice in the totals.
            Select Case NovoLcto.TipoLancamento
                Case TipoDeLancamento.Dobrado
                    ' Dobrado
                    Me.Dobrados.Add(NovoLcto)
                Case TipoDeLancamento.Credito
                    ' Credito
                    Me.Creditos.Add(NovoLcto)
                Case TipoDeLancamento.Debito
                    ' Debito
                    Me.Debitos.Add(NovoLcto)
            End Select
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            ' Unlike CalcularTotal, this text embeds ex.Message, so the validation wording shows
            ' through.
            Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString & "." & vbCrLf & "Ao executar o método: " & GetType(LctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: '" & ex.Message & "'" & " Linha: " & st.GetFrame(0).GetFileLineNumber().ToString, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Limpa toda a coleção de Lançamentos. Não Recomendado. Esta Ação apaga os dados do Processo de Contabilização.
    ''' Evite utiliza-la!
    ''' </summary>
    Public Sub LimparTudo() Implements ILctoCtbQE.LimparTudo
        ' Clears the existing lists in place, so outside references to them are emptied too and
        ' all totals read 0 afterwards; if one list is Nothing, the lists cleared before it stay
        ' cleared.
        Try
            ' Limpa as Coleções
            Me.Creditos.Clear()
            Me.Debitos.Clear()
            Me.Dobrados.Clear()
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString & "." & vbCrLf & "Ao executar o método: " & GetType(LctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: '" & ex.Message & "'" & " Linha: " & st.GetFrame(0).GetFileLineNumber().ToString, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remove o Lançamento definido.
    ''' </summary>
    ''' <param name="Lancamento">Lançamento a ser REMOVIDO.</param>
    Public Sub RemoverLancamento(Lancamento As ILancamentoCtbQE) Implements ILctoCtbQE.RemoverLancamento
        Try
            ' The list is picked by the line's current TipoLancamento, so a line whose type
            ' changed after it was added is looked for in the list for its new type. List.Remove
            ' drops only the first match by Equals and does nothing when the line is absent.
            Select Case Lancamento.TipoLancamento
                Case TipoDeLancamento.Dobrado
                    ' Dobrado
                    Me.Dobrados.Remove(Lancamento)
                Case TipoDeLancamento.Credito
                    ' Credito
                    Me.Creditos.Remove(Lancamento)
                Case TipoDeLancamento.Debito
                    ' Debito
                    Me.Debitos.Remove(Lancamento)
            End Select
        Catch ex As Exception
            st = New StackTrace(ex, True)
            Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString & "." & vbCrLf & "Ao executar o método: " & GetType(LctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: 'Ocorreu um erro ao tentar remover o Lançamento: " & Lancamento.Cd_Lancamento & "' " & ex.Message & " Linha: " & st.GetFrame(0).GetFileLineNumber().ToString, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Remove todos os Lançamentos.
    ''' </summary>
    ''' <param name="ListaDeLancamentos"></param>
    Public Sub RemoverTodosLancamentos(ListaDeLancamentos As List(Of ILancamentoCtbQE)) Implements ILctoCtbQE.RemoverTodosLancamentos
        Dim DescricaoTipo As String = String.Empty
        Try
            ' A Nothing or empty argument is rejected, and the wrapped message then uses the
            ' generic wording because no type description has been read yet.
            If IsNothing(ListaDeLancamentos) OrElse ListaDeLancamentos.Count <= 0 Then : Throw New Exception("Não Existem Lançamentos.") : End If
            ' Only the first line's type is described, and the text serves solely to word the
            ' error message below.
            DescricaoTipo = DescricaoTipo.GetDescription(ListaDeLancamentos.FirstOrDefault.TipoLancamento)

            ' Each entry passed is removed from the list for its own type. Indefinido
            ' entries leave every list untouched.
            For Each Lcto As ILancamentoCtbQE In ListaDeLancamentos.ToList()
                ' The loop runs over a ToList copy, so passing one of this object's own lists,
                ' such as Creditos, works; removing from the list being enumerated would otherwise
                ' throw InvalidOperationException.
                Select Case Lcto.TipoLancamento
                    Case TipoDeLancamento.Dobrado
                        Me.Dobrados.Remove(Lcto)
                    Case TipoDeLancamento.Credito
                        ' The lists are changed in place, so any outside reference to
                        ' them sees the removal too.
                        Me.Creditos.Remove(Lcto)
                    Case TipoDeLancamento.Debito
                        Me.Debitos.Remove(Lcto)
                End Select
            Next

        Catch ex As Exception

            st = New StackTrace(ex, True)
            Throw New Exception("Ocorreu um erro inesperado em " & MethodInfo.GetCurrentMethod().Module.ToString & "." & vbCrLf & "Ao executar o método: " & GetType(LctoCtbQE).Name & "." & MethodInfo.GetCurrentMethod().Name & " foi obtido o seguinte retorno: 'Ocorreu um erro ao tentar remover os" & If(String.IsNullOrEmpty(DescricaoTipo), " lancamentos. ", " " & DescricaoTipo) & ex.Message & "' Linha: " & st.GetFrame(0).GetFileLineNumber.ToString, ex)

        End Try
    End Sub

End Class
