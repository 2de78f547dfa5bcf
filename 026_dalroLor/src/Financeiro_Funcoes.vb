Imports System.Reflection

''' <summary>
''' Shared routines of the finance screens (settlement, transfers, settlement removal) and the report
''' screens' shared name of the report being printed.
''' </summary>
Public Module Financeiro_Funcoes

    ''' <summary>The name of the report screen that opened the report last, for sending it to EDoc.</summary>
    Public nomeRelatorioEdoc As String

    ''' <summary>The situation flags of a receivable instalment (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS), as the situation update sets them.</summary>
    Private ReadOnly Situacoes_Titulo As String() = {"X_DESCONTADO", "X_ENDOSSO", "X_SEM_LUCRO", "X_CARTORIO", "X_PROTESTADO", "X_SPC", "X_SERASA", "X_SUSTADO",
                                                     "X_CANCELADO", "X_CHEQUE_DEVOLVIDO", "X_BAIXADO", "X_PROCEDIMENTO_COBRANCA", "X_PRIMEIRA_CARTA",
                                                     "X_SEGUNDA_CARTA", "X_EM_EXECUCAO", "X_LIQUIDACAO_DESCONTO"}

    ''' <summary>
    ''' The situations set on the receivable instalment, by name ("PROTESTADO, SERASA"); "" when it has none.
    ''' </summary>
    Public Function Get_Situacao_Titulo_Financeiro(ByVal Formulario As Form, ByVal Cod_Lancamento As Object, ByVal Nr_Parcela As Object) As String
        Try
            If Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Nr_Parcela) Then Return ""
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT " & String.Join(", ", Situacoes_Titulo) & " FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                                          "WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ?", CLng(Cod_Lancamento), CLng(Nr_Parcela))
            Dim Situacoes As New List(Of String)
            If Not Rs.EOF Then
                For Each Campo As String In Situacoes_Titulo
                    If Not IsDBNull(Rs.Fields(Campo).Value) AndAlso CBool(Rs.Fields(Campo).Value) Then Situacoes.Add(Replace(Mid(Campo, 3), "_", " "))
                Next
            End If
            Rs.Close()
            Return String.Join(", ", Situacoes)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Deletes one settlement (CD_ID) of an instalment: Origem "CR" from the receivable settlements,
    ''' "CP" from the payable ones.
    ''' </summary>
    Public Sub Deleta_Baixa_Financeiro(ByVal Origem As String, ByVal Cod_Lancamento As Object, ByVal Nr_Parcela As Object, ByVal Cod_Id_Baixa As Object)
        Dim Tabela As String = If(Origem = "CP", "DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")
        Executar_Consulta("DELETE FROM " & Tabela & " WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ? AND CD_ID = ?",
                          CLng(Cod_Lancamento), CLng(Nr_Parcela), CLng(Cod_Id_Baixa))
    End Sub

    ''' <summary>
    ''' The customer's advance balance in the company (TBL_ENTIDADES_ADIANTAMENTOS, entries less
    ''' exits of the customer advances), formatted as the account balances are.
    ''' </summary>
    Public Function Busca_Saldo_AdiantamentoCliente(ByVal Cod_Entidade As Object) As String
        Try
            Dim Saldo As Object = Busca_Valor_Parametros("SELECT ISNULL(SUM(VL_ENTRADA - VL_SAIDA), 0) FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS " &
                                                         "WHERE CD_EMPRESA = ? AND CD_ENTIDADE = ? AND X_ADTO_CLIENTE = 1", CLng(Codigo_Empresa), CLng(Cod_Entidade))
            Return Format(If(IsNumeric(Saldo), CDbl(Saldo), 0), "#,##0.00")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return Format(0, "#,##0.00")
        End Try
    End Function

    ''' <summary>
    ''' Creates the entity's advance account (Gerar_Conta_Corrente_Aditantamento) under the ledger
    ''' account Cod_Conta_CTB when it has none there, and returns the code of the entity's account
    ''' under it.
    ''' </summary>
    Public Function CadastrarContaAdiantamentoAutomaticamente(ByVal Cod_Conta_CTB As String, ByVal Cod_Entidade As String, ByVal Ds_Entidade As String,
                                                              ByVal X_Cliente As Boolean, ByVal X_Fornecedor As Boolean,
                                                              ByVal Cod_Empresa As Long, ByVal Cod_Filial As Long) As String
        Gerar_Conta_Corrente_Aditantamento(Cod_Conta_CTB, Cod_Entidade, Ds_Entidade, X_Cliente, X_Fornecedor)
        Dim Conta As Object = Busca_Valor_Parametros("SELECT MAX(CD_CONTA_CORRENTE) FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_ENTIDADE = ? AND CD_CONTA_CTB = ? AND CD_EMPRESA = ?",
                                                     CLng(Cod_Entidade), CLng(Cod_Conta_CTB), Cod_Empresa)
        If Conta Is Nothing Then Throw New Exception("Não foi possível gerar a conta corrente de adiantamento da entidade " & Cod_Entidade & ".")
        Return CStr(Conta)
    End Function

End Module
