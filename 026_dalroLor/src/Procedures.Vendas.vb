Imports System.Text.RegularExpressions

Partial Public Module Procedures

    ''' <summary>Cursor do lado do cliente, para as telas que escrevem adUseClient sem o nome do enum.</summary>
    Public Const adUseClient As ADODB.CursorLocationEnum = ADODB.CursorLocationEnum.adUseClient

    ''' <summary>
    ''' Aplica o índice de venda da forma de pagamento (PR_INDICE_VENDA) ao item. Método 0
    ''' ("Calcular Índice Valor Unitário") soma o percentual ao valor unitário; método 1
    ''' ("Calcular Índice como Desconto") deixa o unitário e devolve o percentual como desconto do
    ''' item, com o valor do desconto sobre quantidade × unitário. Índice 0 não muda nada.
    ''' </summary>
    Public Sub Calcula_Venda_Indice_FrPagto(ByVal Formulario As Form, ByRef Valor_Unitario As String, ByVal Pr_Indice As Object,
                                            Optional ByVal Nr_Metodo As String = "0", Optional ByRef Quantidade As String = "0",
                                            Optional ByRef Valor_Desconto As String = "0", Optional ByRef Pr_Desconto As String = "0")
        Try
            If Not IsNumeric(Pr_Indice) OrElse Not IsNumeric(Valor_Unitario) OrElse CDbl(Pr_Indice) = 0 Then Exit Sub
            Dim indice As Double = CDbl(Pr_Indice)
            Dim unitario As Double = CDbl(Valor_Unitario)
            If Val(Nr_Metodo) = 1 Then
                Dim qtde As Double = If(IsNumeric(Quantidade), CDbl(Quantidade), 0)
                Pr_Desconto = CStr(indice)
                Valor_Desconto = CStr(Math.Round(qtde * unitario * indice / 100, 2))
            Else
                Valor_Unitario = CStr(unitario + (unitario * indice / 100))
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Junta o INSERT e o SELECT do relatório. Cada filtro CD_FORMA_PAGAMENTO = n do SELECT passa a
    ''' aceitar também os documentos que têm a forma n entre as múltiplas formas de pagamento
    ''' (Tabela_Formas, ligada à visão pelo Campo_Chave).
    ''' </summary>
    Public Function RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(ByVal Layout As String, ByVal Sql_Insert As String, ByVal Sql_Select As String,
                                                                         ByVal Visao As String, ByVal Tabela_Formas As String, ByVal Campo_Chave As String) As String
        Dim filtro As String = String.Format("(CD_FORMA_PAGAMENTO = $1 OR {0}.{1} IN (SELECT FP.{1} FROM DBO.{2} FP WHERE FP.CD_FORMA_PAGAMENTO = $1))",
                                             Visao, Campo_Chave, Tabela_Formas)
        Return Sql_Insert & " " & Regex.Replace(Sql_Select, "(?<![A-Z_.])CD_FORMA_PAGAMENTO\s*=\s*(\d+)", filtro, RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Com moeda estrangeira informada (código numérico) o valor é digitado na moeda e o unitário
    ''' em reais e o unitário com ST ficam fechados; sem moeda, o contrário.
    ''' </summary>
    Public Sub ControlarValoresUnitarios(ByVal Vl_Unitario As TextBox, ByVal Vl_Unitario_Moeda As TextBox, ByVal Vl_Unitario_St As TextBox, ByVal Moeda As String)
        Dim comMoeda As Boolean = IsNumeric(Moeda)
        Vl_Unitario_Moeda.Enabled = comMoeda
        Vl_Unitario.Enabled = Not comMoeda
        Vl_Unitario_St.Enabled = Not comMoeda
    End Sub

    ''' <summary>
    ''' Lê da forma de pagamento o índice de venda (PR_INDICE_VENDA) e o método de cálculo
    ''' (NR_METODO_INDICE_VENDA) usados por Calcula_Venda_Indice_FrPagto; sem forma, ambos "0".
    ''' </summary>
    Public Sub Get_Indice_FrPagto(ByVal Formulario As Form, ByRef Pr_Indice As String, ByRef Nr_Metodo As String, ByVal Cod_FrPagto As String)
        Pr_Indice = "0"
        Nr_Metodo = "0"
        If Not IsNumeric(Cod_FrPagto) Then Exit Sub
        Try
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT PR_INDICE_VENDA, NR_METODO_INDICE_VENDA FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CLng(Cod_FrPagto))
            If Tb.RecordCount > 0 Then
                If IsNumeric(Tb.Fields("PR_INDICE_VENDA").Value) Then Pr_Indice = CStr(Tb.Fields("PR_INDICE_VENDA").Value)
                If IsNumeric(Tb.Fields("NR_METODO_INDICE_VENDA").Value) Then Nr_Metodo = CStr(Tb.Fields("NR_METODO_INDICE_VENDA").Value)
            End If
            Tb.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), Nothing)
        End Try
    End Sub

    ''' <summary>UF da entidade (SEL_ENTIDADES.DS_UF); vazio quando não há entidade.</summary>
    Public Function Busca_UF_Entidades(ByVal Formulario As Form, ByVal Cod_Entidade As Object) As String
        If Not IsNumeric(Cod_Entidade) Then Return ""
        Try
            Return Convert.ToString(Busca_Valor_Parametros("SELECT DS_UF FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Cod_Entidade)))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), Nothing)
            Return ""
        End Try
    End Function

End Module

Partial Public Module Funcoes

    ''' <summary>
    ''' Texto como literal SQL: vazio dá valorPadrao entre aspas ou NULL; aspas simples dobradas.
    ''' Mesma regra das cópias privadas das telas (frm_Pedidos_Balcao, frm_Orcamentos_Balcao).
    ''' </summary>
    Public Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            If valorPadrao <> Nothing Then Return String.Format("'{0}'", Replace(valorPadrao, "'", "''"))
            Return "NULL"
        End If
        Return String.Format("'{0}'", Replace(valorEntrada, "'", "''"))
    End Function

End Module
