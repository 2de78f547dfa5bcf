Imports ADODB

Namespace Financeiro.Moedas
''' <summary>
''' A currency of TBL_FINANCEIRO_MOEDAS with its quotes (newest first) and the rate a document
''' was quoted at (Vl_Ultima_Cotacao).
''' </summary>
Public Class Moeda
    Public Property Cd_Moeda As Integer
    Public Property Ds_Moeda As String
    Public Property Ds_Moeda_Singular As String
    ''' <summary>The rate the document holds; CarregarMoeda sets it to the rate it is given.</summary>
    Public Property Vl_Ultima_Cotacao As Decimal
    Public Property Cotacoes As List(Of MoedaCotacao)
    ''' <summary>The newest quote; a new MoedaCotacao (rate 1) when the currency has none.</summary>
    Public Property UltimaCotacao As MoedaCotacao

    ''' <summary>
    ''' Reads the currency and its quotes. Nothing when no currency has the code; on an error the
    ''' currency as read so far (Cd_Moeda 0 when nothing was read).
    ''' </summary>
    Public Shared Function CarregarMoeda(ByVal CodigoMoeda As Integer, ByVal ValorCotacao As Decimal) As Moeda
        Dim objMoeda As New Moeda
        objMoeda.Vl_Ultima_Cotacao = ValorCotacao
        Try
            Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT CD_MOEDA, DS_MOEDA, DS_MOEDA_SINGULAR FROM TBL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = ?", CodigoMoeda)
            With Rst
                If .EOF Then
                    .Close()
                    Return Nothing
                End If
                objMoeda.Cd_Moeda = .Fields("CD_MOEDA").Value
                objMoeda.Ds_Moeda = If(Not IsDBNull(.Fields("DS_MOEDA").Value), .Fields("DS_MOEDA").Value, Nothing)
                objMoeda.Ds_Moeda_Singular = If(Not IsDBNull(.Fields("DS_MOEDA_SINGULAR").Value), .Fields("DS_MOEDA_SINGULAR").Value, Nothing)
                .Close()
            End With
            objMoeda.Cotacoes = MoedaCotacao.ObterCotacoes(objMoeda.Cd_Moeda)
            objMoeda.UltimaCotacao = If(objMoeda.Cotacoes.Count > 0, objMoeda.Cotacoes(0), New MoedaCotacao)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, GetType(Moeda).Name, Nothing)
        End Try
        Return objMoeda
    End Function

    ''' <summary>The rate of the newest quote, or the document's rate when there is none.</summary>
    Public Function ObterValorUltimaCotacao() As Decimal
        If Cotacoes Is Nothing OrElse Cotacoes.Count = 0 Then Return Vl_Ultima_Cotacao
        Return UltimaCotacao.Vl_Cotacao
    End Function

    ''' <summary>A unit price in this currency converted at the document's rate.</summary>
    Public Function CalcularValorUnitarioItem(ByVal ValorUnitarioMoeda As Decimal) As Decimal
        Return ValorUnitarioMoeda * Vl_Ultima_Cotacao
    End Function

    ''' <summary>
    ''' Writes the newest quote's rate on the header (VL_COTACAO) and reprices the items kept in
    ''' this currency (VL_UNITARIO/VL_TOTAL from VL_UNITARIO_MOEDA/VL_TOTAL_MOEDA) of the document
    ''' whose CampoChave is Codigo. True when an item changed.
    ''' </summary>
    Public Function AtualizarItensComUltimaCotacao(ByVal NomeTela As String, ByVal TabelaCabecalho As String, ByVal TabelaItens As String, ByVal CampoChave As String, ByVal Codigo As Long) As Boolean
        Try
            If UltimaCotacao Is Nothing OrElse UltimaCotacao.Vl_Cotacao <= 0 Then Return False
            Dim Cotacao As Double = CDbl(UltimaCotacao.Vl_Cotacao)
            Executar_Atualizacao("UPDATE DBO." & TabelaCabecalho & " SET VL_COTACAO = ? WHERE " & CampoChave & " = ?", Cotacao, Codigo)
            Dim Alterados As Integer = Executar_Atualizacao("UPDATE DBO." & TabelaItens & " SET VL_UNITARIO = VL_UNITARIO_MOEDA * ?, VL_TOTAL = VL_TOTAL_MOEDA * ? WHERE " & CampoChave & " = ? AND VL_UNITARIO_MOEDA IS NOT NULL AND VL_TOTAL_MOEDA IS NOT NULL", Cotacao, Cotacao, Codigo)
            Vl_Ultima_Cotacao = UltimaCotacao.Vl_Cotacao
            Return Alterados > 0
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & " (" & NomeTela & ")", GetType(Moeda).Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>Runs an UPDATE on CnBanco with its "?" values (Double or Long) and returns the rows changed.</summary>
    Private Shared Function Executar_Atualizacao(ByVal Sql As String, ParamArray Valores() As Object) As Integer
        Dim Comando As New ADODB.Command
        Comando.ActiveConnection = ConexaoBd.CnBanco
        Comando.CommandType = CommandTypeEnum.adCmdText
        Comando.CommandText = Sql
        For Each Valor As Object In Valores
            Comando.Parameters.Append(Comando.CreateParameter("", If(TypeOf Valor Is Double, DataTypeEnum.adDouble, DataTypeEnum.adBigInt), ParameterDirectionEnum.adParamInput, 0, Valor))
        Next
        Dim Alterados As Object = Nothing
        Comando.Execute(Alterados)
        Return If(IsNumeric(Alterados), CInt(Alterados), 0)
    End Function
End Class
End Namespace
