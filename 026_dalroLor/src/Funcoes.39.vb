' Shared helpers for the module: lenient conversions of ADO fields, grid cells and strings into
' typed values that fall back to a caller default; small text and number routines that build SQL
' literals; and combo box lookups by a numeric prefix. Several functions build SQL text and run it
' through RepositorioBaseEmpresarial.ObterInstancia or an ADODB recordset, after turning inputs
' into numeric literals or doubling single quotes. The lot routines sum item quantities per
' material and lot across a set of document tables, and VerificarDisponibilidadeLote records
' exhausted lots in Variaveis.loteIndisponivel. ObterProduto resolves a product from a typed code
' by trying several WHERE clauses in turn, then falls back to a description search.
Imports System.Drawing.Printing
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xaml
Imports Mivorio.Enum
Imports LinqToDB
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Comum
Imports Mivorio.FormularioBase
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.BD.Tabelas.CRM
Imports Mivorio.Empresarial.BD.Tabelas.Financeiro
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports Mivorio.Empresarial.BD.Tabelas.Notas
Imports Mivorio.Empresarial.BD.Tabelas.Notas.Cte
Imports Mivorio.Empresarial.BD.Tabelas.Notas.MDFe
Imports Mivorio.Empresarial.BD.Tabelas.Notas.Nfe
Imports Mivorio.Empresarial.BD.Tabelas.Notas.Nfse
Imports Mivorio.Empresarial.DBO.Comum
Imports Mivorio.Empresarial.DBO.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Comum
Imports Mivorio.PequenasEmpresas
Imports System.Net.Mail

Partial Public Module Funcoes

    ''' <summary>
    ''' A blank or unconvertible field value yields DefaultValue. A DBNull field becomes an empty
    ''' string first, which fails the conversion and so also returns the default.
    ''' </summary>
    Public Function BooleanValue(Field As ADODB.Field, Optional DefaultValue As Boolean = False) As Boolean
        Return ToType(Of Boolean)(Field, DefaultValue)
    End Function

    Public Function DecimalValue(Field As ADODB.Field, Optional DefaultValue As Decimal = 0) As Decimal
        Return ToType(Of Decimal)(Field, DefaultValue)
    End Function

    Public Function DoubleValue(Field As ADODB.Field, Optional DefaultValue As Double = 0) As Double
        Return ToType(Of Double)(Field, DefaultValue)
    End Function

    Public Function IntegerValue(Field As ADODB.Field, Optional DefaultValue As Integer = 0) As Integer
        Return ToType(Of Integer)(Field, DefaultValue)
    End Function

    Public Function LongValue(Field As ADODB.Field, Optional DefaultValue As Long = 0) As Long
        Return ToType(Of Long)(Field, DefaultValue)
    End Function

    Public Function StringValue(Field As ADODB.Field, Optional DefaultValue As String = "") As String
        ' Unlike the numeric overloads, the text is returned as is. Only an empty result,
        ' including a DBNull field whose ToString is empty, is replaced by DefaultValue.
        Dim Value As String = Field.Value.ToString()
        Return IIf(Value.Equals(""), DefaultValue, Value)
    End Function

    ''' <summary>
    ''' The grid cell overloads mirror the ADODB ones but go through the cell ToType, which returns
    ''' the default for a cell whose Value is Nothing before any conversion is tried.
    ''' </summary>
    Public Function BooleanValue(Field As DataGridViewCell, Optional DefaultValue As Boolean = False) As Boolean
        Return ToType(Of Boolean)(Field, DefaultValue)
    End Function

    Public Function DecimalValue(Field As DataGridViewCell, Optional DefaultValue As Decimal = 0) As Decimal
        Return ToType(Of Decimal)(Field, DefaultValue)
    End Function

    Public Function DoubleValue(Field As DataGridViewCell, Optional DefaultValue As Double = 0) As Double
        Return ToType(Of Double)(Field, DefaultValue)
    End Function

    Public Function IntegerValue(Field As DataGridViewCell, Optional DefaultValue As Integer = 0) As Integer
        Return ToType(Of Integer)(Field, DefaultValue)
    End Function

    Public Function LongValue(Field As DataGridViewCell, Optional DefaultValue As Long = 0) As Long
        Return ToType(Of Long)(Field, DefaultValue)
    End Function

    Public Function StringValue(Field As DataGridViewCell, Optional DefaultValue As String = "") As String
        Dim Value As String = Field.Value.ToString()
        Return IIf(Value.Equals(""), DefaultValue, Value)
    End Function

    ''' <summary>
    ''' ToInteger("12a") and ToInteger("") both return the default 0, because the conversion throws.
    ''' </summary>
    Public Function ToDecimal(Value As String, Optional DefaultValue As Decimal = 0) As Decimal
        Return ToType(Of Decimal)(Value, DefaultValue)
    End Function

    Public Function ToDouble(Value As String, Optional DefaultValue As Double = 0) As Double
        Return ToType(Of Double)(Value, DefaultValue)
    End Function

    Public Function ToInteger(Value As String, Optional DefaultValue As Integer = 0) As Integer
        Return ToType(Of Integer)(Value, DefaultValue)
    End Function

    Public Function ToLong(Value As String, Optional DefaultValue As Long = 0) As Long
        Return ToType(Of Long)(Value, DefaultValue)
    End Function

    ''' <summary>
    ''' A DBNull value turns into an empty string here, which then falls to the default in the
    ''' string ToType.
    ''' </summary>
    Private Function ToType(Of T)(Field As ADODB.Field, DefaultValue As T) As T
        Dim Value As String = Field.Value.ToString()
        Return ToType(Value, DefaultValue)
    End Function

    Private Function ToType(Of T)(Field As DataGridViewCell, DefaultValue As T) As T
        If IsNothing(Field.Value) Then
            Return DefaultValue
        End If

        Dim Value As String = Field.Value.ToString()
        Return ToType(Value, DefaultValue)
    End Function

    ''' <summary>
    ''' Every typed overload ends up here. Any exception from CTypeDynamic is swallowed and replaced
    ''' by DefaultValue, so a caller cannot tell a bad value from a real value equal to the default.
    ''' </summary>
    Private Function ToType(Of T)(Value As String, DefaultValue As T) As T
        Try
            Return CTypeDynamic(Of T)(Value)
        Catch
            Return DefaultValue
        End Try
    End Function

    Public Function Contains(Value As Long, ParamArray ListValue As Long()) As Boolean
        Return ContainsValue(Of Long)(Value, ListValue)
    End Function

    ''' <summary>
    ''' Text that is not a whole number becomes -999 before the lookup. So "abc" matches only when
    ''' -999 is in the list, while "15" matches a list that contains 15.
    ''' </summary>
    Public Function Contains(Value As String, ParamArray ListValue As Long()) As Boolean
        Dim Value2 As Long = ToLong(Value, -999)
        Return ContainsValue(Of Long)(Value2, ListValue)
    End Function

    Public Function Contains(Value As String, ParamArray ListValue As String()) As Boolean
        Return ContainsValue(Of String)(Value, ListValue)
    End Function

    ''' <summary>
    ''' A ParamArray call with no arguments gives an empty array and so returns False. The catch
    ''' turns any exception, such as one from a Nothing array passed explicitly, into False.
    ''' </summary>
    Private Function ContainsValue(Of T)(Value As T, ListValue As T()) As Boolean
        Try
            Return ListValue.Contains(Value)
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each listed substring is removed in array order, so order matters when entries overlap. With
    ''' ("ab", "a"), the text "aab" ends as "", while ("a", "ab") leaves "b".
    ''' </summary>
    Public Function RemoverCaracteresEspeciais(value As String, listaCaracteres As String())
        If listaCaracteres.Length > 0 Then
            For i As Integer = 0 To listaCaracteres.Length - 1
                value = value.Replace(listaCaracteres(i), "")
            Next
        End If

        Return value
    End Function
    ''' <summary>
    ''' The same removal, keyed by single characters, where the order does not change the result.
    ''' </summary>
    Public Function RemoverCaracteresEspeciais(value As String, listaCaracteres() As Char)
        For Each c As Char In listaCaracteres
            value = value.Replace(c, "")
        Next

        Return value
    End Function

    ''' <summary>
    ''' The Double is converted to Decimal first, so the truncation itself runs in Decimal
    ''' arithmetic.
    ''' </summary>
    Public Function Truncate(Value As Double, NumeroCasasDecimais As Long) As Double
        Return Truncate(CDec(Value), NumeroCasasDecimais)
    End Function

    Public Function Truncate(Value As Decimal, NumeroCasasDecimais As Long) As Decimal
        ' Digits beyond NumeroCasasDecimais are cut without rounding, and negative counts are
        ' treated as zero.
        If NumeroCasasDecimais < 0 Then NumeroCasasDecimais = 0

        Dim Base As Long
        ' Base is 10 raised to the place count, built as "1" followed by that many zeros: 2 places
        ' gives "100". Then 3.14159 becomes 314.159, truncates to 314 and divides back to 3.14.
        ' Math.Truncate moves toward zero, so -3.149 gives -3.14.
        Base = ToLong("1".PadRight(CInt(NumeroCasasDecimais + 1), "0"c), 0)

        Return Math.Truncate(Value * Base) / Base
    End Function

    ''' <summary>
    ''' Returns the numeric code before the separator in the selected item's text, not the list
    ''' position: "12 - Cliente" gives 12. No separator, a separator at position 0, a non-numeric
    ''' prefix or no selection each give -1.
    ''' </summary>
    Public Function GetSelectedIndexByDescription(Value As ComboBox, Optional Separator As String = "-") As Integer
        Try
            Dim Valor As String = Value.SelectedItem.ToString()
            Dim Pos As Integer = Valor.IndexOf(Separator)
            If (Pos > 0) Then
                Return ToInteger(Valor.Substring(0, Pos).Trim(), -1)
            End If

            Return -1
        Catch
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' The reverse of the lookup above. It scans the items in order and returns the position of the
    ''' first one whose prefix code equals Index, or -1. Each item is cast to String, and any
    ''' failure while reading the items also returns -1.
    ''' </summary>
    Public Function GetIndexByIndexDescription(Value As ComboBox, Index As Integer, Optional Separator As String = "-") As Integer
        Try
            For Ix As Integer = 0 To Value.Items.Count - 1
                Dim Valor As String = Value.Items.Item(Ix)
                Dim Pos As Integer = Valor.IndexOf(Separator)
                If (Pos > 0) Then
                    If (ToInteger(Valor.Substring(0, Pos).Trim(), -1) = Index) Then
                        Return Ix
                    End If
                End If
            Next

            Return -1
        Catch
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Both numeric overloads go through ToString and then the string overload, so the result
    ''' depends on the separators the current culture writes.
    ''' </summary>
    Public Function FormatDecimalValue(Value As Decimal) As String
        Return FormatDecimalValue(Value.ToString())
    End Function
    Public Function FormatDecimalValue(Value As Double) As String
        Return FormatDecimalValue(Value.ToString())
    End Function
    ''' <summary>
    ''' Takes the string's bytes in the system default code page, reads them as UTF-8 and decodes
    ''' them again. This turns UTF-8 text that had been read as ANSI back into its intended
    ''' characters. A message box is shown on failure.
    ''' </summary>
    Public Function ConvertStringUTF8(Value As String) As String
        Try
            Dim bytes As Byte() = Encoding.Default.GetBytes(Value)
            Dim uTF8Bytes As Byte() = Encoding.Convert(Encoding.UTF8, Encoding.Unicode, bytes)
            Return Encoding.Unicode.GetString(uTF8Bytes)
        Catch
            MsgBox("Falha ao tratar erro")
        End Try
    End Function

    ''' <summary>
    ''' Turns a number written with dot thousands separators and a comma decimal mark into
    ''' dot-decimal text for SQL: "1.234,56" becomes "1234.56".
    ''' </summary>
    Public Function FormatDecimalValue(Value As String) As String
        Return Value.Replace(".", "").Replace(",", ".")
    End Function
    Public Function FormatStandardDateTime(Value As Date) As String
        ' The Date goes through ToString and back through CDate, so it follows the current
        ' culture's date format in both directions.
        Return FormatStandardDateTime(Value.ToString())
    End Function

    ''' <summary>
    ''' Produces a quoted SQL literal in yyyyMMdd HH:mm:ss form, or the bare word NULL when the text
    ''' is not a date, so the result can be spliced straight into a statement in either case.
    ''' </summary>
    Public Function FormatStandardDateTime(Value As String) As String
        Try
            Return String.Format("'{0}'", Format(CDate(Value), "yyyyMMdd HH:mm:ss"))
        Catch
            Return "NULL"
        End Try
    End Function

    ''' <summary>
    ''' Keeps only ASCII digits: "12.345-678/0001" becomes "123456780001".
    ''' </summary>
    Public Function ObterSomenteNumeros(Value As String) As String
        Return Regex.Replace(Value, "[^0-9]", "")
    End Function

    Public Function RetornarListaConsulta(Of T)(Value As String) As List(Of T)
        ' Runs the given SQL text unchanged through the shared repository instance and returns the
        ' rows as a list of T.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of T)(Value).ToList()
    End Function

    Public Function MsgBoxTimer(Mensagem As String, ListaDescricaoBotoes As String(), TipoFormulario As MsgBoxTimerTipo, BotaoPadrao As MsgBoxTimerBotao) As MsgBoxTimerBotao
        Return MsgBoxTimer(Mensagem, ListaDescricaoBotoes, TipoFormulario, BotaoPadrao, 0)
    End Function

    ''' <summary>
    ''' Builds frmMensagem with the application title and shows it modally, then casts the dialog
    ''' result to the chosen button. The form is disposed right after, before the result is
    ''' returned.
    ''' </summary>
    Public Function MsgBoxTimer(Mensagem As String, ListaDescricaoBotoes As String(), TipoFormulario As MsgBoxTimerTipo, BotaoPadrao As MsgBoxTimerBotao, Timer As Long) As MsgBoxTimerBotao
        Dim formulario As New frmMensagem(My.Application.Info.Title, Mensagem, ListaDescricaoBotoes, TipoFormulario, BotaoPadrao, Timer)
        Dim result As MsgBoxTimerBotao = formulario.ShowDialog()
        formulario.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Concatenates a fixed set of licensing configuration columns for the row whose NR_CNPJCPF
    ''' equals the argument and returns Cryptografia.clsCryptHash of that text. It returns Nothing
    ''' when no row matches or when any step throws.
    ''' </summary>
    Public Function VerificarCheckSum(cnpjCriptografado As String) As String
        Dim Rst As New ADODB.Recordset
        Dim sql As String

        Try
            Rst.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor is needed so that RecordCount reports the real number of rows
            ' instead of -1.
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' ISNULL gives this one column the literal text NULL, so an absent value still adds
            ' characters to the hashed string instead of CONCAT adding nothing for it.
            sql = "SELECT CONCAT(NR_CNPJCPF,NR_EMPRESAS_LIBERADAS,NR_ACESSOS_LIBERADOS,NR_COMPUTADOR,NR_CODIGO_REGISTRO,DS_DATABASE,DS_REVENDA,X_PDV,X_FATURAMENTO,X_FINANCEIRO,X_CRM,X_ESTOQUE,X_COMPRAS,X_NFE,X_CTE,X_AGRICOLA,X_EXPORTAR,X_WEBSERVICE_PERSONALIZACAO,X_NFSE,X_SPED,X_PEDIDO_WEB,ISNULL(DS_FILIAL_NAO_UTILIZA_PDV, 'NULL'),X_ARMAZENA_XML,CD_ID_MIVORIO,CD_TIPO_EMPRESA,CD_REVENDA_MIVORIO,X_DDA,X_PDV_STANDALONE,NR_QUANTIDADE_CAIXAS) AS RETORNO FROM DBO.TBL_CONFIGURACOES_PERSONALIZACAO WHERE NR_CNPJCPF='{0}'"
            ' Nothing becomes an empty string and single quotes are doubled before the value goes
            ' into the literal.
            Rst.Open(String.Format(sql, If(cnpjCriptografado, "").Replace("'", "''")), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            If (Rst.RecordCount > 0) Then
                Dim cripto = New Cryptografia()
                Return cripto.clsCryptHash(Rst.Fields("RETORNO").Value.ToString())
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' State 1 is adStateOpen. The Finally block repeats the check, so the recordset is
            ' closed once on every path.
            If Rst.State = 1 Then Rst.Close()
            Return Nothing
        Finally
            If Rst.State = 1 Then Rst.Close()
        End Try
    End Function

End Module
#Region "Preencher Itens Notas Lotes"
Partial Public Module Funcoes
    ''' <summary>
    ''' Usado para identificar o código da nota selecionado, e o nome da tabela. A partir disso, o método irá bsucar os itens da tabela
    ''' </summary>
    ''' <param name="codigolancamento">código do lançamento</param>
    ''' <param name="tabela">Nome da tabela selecionada a ser buscado os itens. Tabelas: TBL_NOTAS_EMITIDAS_ITENS, TBL_NOTAS_FATURAMENTO_ITENS, TBL_ORDEM_PRODUCAO_CONSUMO</param>
    ''' <returns></returns>
    Public Function CarregaItensNota(ByVal codigolancamento As String, ByVal tabela As String) As List(Of Produto)
        ' Each supported table maps to the column that holds the document code. Most tables sum
        ' NR_QUANTIDADE, while production consumption and produced output use their own quantity
        ' columns. Any other table name throws ArgumentException before any SQL is built.
        Dim lancamento As String
        Dim quantidade As String = "NR_QUANTIDADE"
        Dim Produto As String = "CD_MATERIAL as CodigoMaterial,"
        Select Case tabela
            Case "TBL_NOTAS_EMITIDAS_ITENS"
                lancamento = "CD_NOTA"
            Case "TBL_NOTAS_FATURAMENTO_ITENS"
                lancamento = "CD_LANCAMENTO"
            Case "TBL_ORDEM_PRODUCAO_CONSUMO"
                lancamento = "CD_ENTRADA"
                quantidade = "NR_QUANTIDADE_APONTADA"
            Case "TBL_PEDIDOS_ITENS"
                lancamento = "CD_PEDIDO"
            Case "TBL_ORCAMENTOS_ITENS"
                lancamento = "CD_ORCAMENTO"
            Case "TBL_REQUISICAO_ITENS"
                lancamento = "CD_REQUISICAO"
            Case "TBL_FRACIONAMENTO_PRODUCAO_SAIDA"
                lancamento = "CD_FRACIONAMENTO"
            Case "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO"
                lancamento = "CD_ENTRADA"
                quantidade = "NR_QUANTIDADE_PRODUZIDA"
            Case "TBL_PDV_PRE_VENDA_ITENS"
                lancamento = "CD_PRE_VENDA"
                ' Pre-sale items are grouped by lot only. The material column is left out of both
                ' SELECT and GROUP BY, so each returned Produto carries a lot and a quantity but
                ' no material.
                Produto = ""
            Case "TBL_COMPRAS_SOLICITACAO_ITENS"
                lancamento = "CD_SOLICITACAO"
            Case Else
                Throw New ArgumentException("Tabela não suportada.", NameOf(tabela))
        End Select

        ' Table and column names come only from the Select Case above, and the document code
        ' passes through ValorInteiroSql, so a non-integer code throws. Rows with no lot are
        ' reported as lot 0. Two rows of material 5, lot 3, with 2 and 4 units, give one row: 5,
        ' 3, 6.
        Dim Sql As String = New StringBuilder() _
                                .AppendLine(String.Format("SELECT {0} ISNULL(CD_LOTE, 0) as CodigoLote, SUM({1}) AS SomaQuantidadeItemLote ", Produto, quantidade)) _
                                .AppendLine(String.Format("FROM {0} WHERE {1} = {2}", tabela, lancamento, ValorInteiroSql(codigolancamento))) _
                                .AppendLine(String.Format("GROUP BY {0} CD_LOTE", If(String.IsNullOrEmpty(Produto), "", "CD_MATERIAL,"))).ToString

        Dim ListItensLote As New List(Of Produto)
        ListItensLote = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Produto)(Sql)

        Return ListItensLote
    End Function
    ''' <summary>
    ''' Returns the stock of one lot for the current company and branch: total entries minus total
    ''' exits in the lot kardex. An empty lot text is treated as lot 0, and ISNULL returns 0 when no
    ''' kardex rows match.
    ''' </summary>
    Public Function BuscarQuantidadeLote(codigoProduto As String, Lote As String) As Decimal
        Dim Sql As New StringBuilder()
        Sql.AppendLine("SELECT ISNULL(SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_ENTRADA) - SUM(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.NR_SAIDA), 0) AS QUANTIDADE ")
        Sql.AppendLine("FROM TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES ")
        Sql.AppendLine(String.Format("WHERE CD_MATERIAL = {0} AND CD_LOTE = {1} AND CD_EMPRESA = {2} AND CD_FILIAL = {3}",
                                     ValorInteiroSql(codigoProduto), ValorInteiroSql(If(Lote = "", "0", Lote)), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial))

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(Sql.ToString())

    End Function

    ''' <summary>
    ''' Parses the text as an invariant-culture Int64 and writes it back, so only an optional sign
    ''' and digits reach the SQL. NumberStyles.Integer allows surrounding spaces, so " +007 "
    ''' becomes "7", while "1.5", "" or "12a" throw ArgumentException.
    ''' </summary>
    Private Function ValorInteiroSql(valor As String) As String
        Dim resultado As Long
        If Not Long.TryParse(valor, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, resultado) Then
            Throw New ArgumentException("Valor numérico inválido.", NameOf(valor))
        End If
        Return resultado.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Function BuscarQuantidadePorLoteItem(lancamento As String, produto As String, lote As String, tabela As String) As Decimal
        ' Only the five listed tables are validated and queried. For any other name the first
        ' Select does nothing and the second returns Nothing, which as a Decimal is 0.
        Select Case tabela
            Case "TBL_NOTAS_FATURAMENTO_ITENS", "TBL_ORCAMENTOS_ITENS", "TBL_PEDIDOS_ITENS", "TBL_NOTAS_EMITIDAS_ITENS", "TBL_ORDEM_PRODUCAO_CONSUMO"
                lancamento = ValorInteiroSql(lancamento)
                produto = ValorInteiroSql(produto)
                lote = ValorInteiroSql(lote)
        End Select

        Select Case tabela
            Case "TBL_NOTAS_FATURAMENTO_ITENS"
                ' Each query sums the quantity of one material in one lot within one document. It
                ' uses the same document and quantity columns as CarregaItensNota for that table.
                Return retornarValorConsulta(Of Decimal)(String.Format("SELECT SUM(NR_QUANTIDADE) FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {0} AND CD_MATERIAL = {1} AND CD_LOTE = {2}", lancamento, produto, lote), 0, False)
            Case "TBL_ORCAMENTOS_ITENS"
                Return retornarValorConsulta(Of Decimal)(String.Format("SELECT SUM(NR_QUANTIDADE) FROM TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = {0} AND CD_MATERIAL = {1} AND CD_LOTE = {2}", lancamento, produto, lote), 0, False)
            Case "TBL_PEDIDOS_ITENS"
                Return retornarValorConsulta(Of Decimal)(String.Format("SELECT SUM(NR_QUANTIDADE) FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0} AND CD_MATERIAL = {1} AND CD_LOTE = {2}", lancamento, produto, lote), 0, False)
            Case "TBL_NOTAS_EMITIDAS_ITENS"
                Return retornarValorConsulta(Of Decimal)(String.Format("SELECT SUM(NR_QUANTIDADE) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {0} AND CD_MATERIAL = {1} AND CD_LOTE = {2}", lancamento, produto, lote), 0, False)
            Case "TBL_ORDEM_PRODUCAO_CONSUMO"
                Return retornarValorConsulta(Of Decimal)(String.Format("SELECT SUM(NR_QUANTIDADE_APONTADA) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {0} AND CD_MATERIAL = {1} AND CD_LOTE = {2}", lancamento, produto, lote), 0, False)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function BuscarProdutosOrdemProducao(codigoLancamento As Integer)
        ' Returns the distinct materials consumed by a production order entry;
        ' VerificarDisponibilidadeLote walks this list.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Integer)(String.Format("Select DISTINCT(CD_MATERIAL) FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {0}", codigoLancamento))
    End Function

    ''' <summary>
    ''' For each consumed material and each lot available for it, compares the lot's stock with the
    ''' quantity already posted for this entry. When the posted quantity reaches or exceeds the
    ''' stock, the lot number is appended to Variaveis.loteIndisponivel.
    ''' </summary>
    Public Function VerificarDisponibilidadeLote(codigoLancamento As Integer)
        Dim novoProduto As New Produto
        Dim InserirProdutosLote As New InserirProdutosLote(novoProduto)
        Dim listaProdutos As List(Of Integer) = BuscarProdutosOrdemProducao(codigoLancamento)

        For Each produto As Integer In listaProdutos
            Dim listaLotesDisponiveis As List(Of Integer) = InserirProdutosLote.BuscarLotesDisponiveis(produto)
            For Each loteConsulta As Integer In listaLotesDisponiveis
                Dim quantidadeDisponivelLote As Decimal = InserirProdutosLote.BuscarQuantidadeLote(produto, loteConsulta)
                Dim quantidadeLancadaLote As Decimal = InserirProdutosLote.BuscarQuantidadeLancadaPorLote(codigoLancamento, produto, loteConsulta)
                If (quantidadeLancadaLote >= quantidadeDisponivelLote) Then
                    Dim separador As String
                    ' The separator depends on the shared string's current length, and the string
                    ' is not cleared here. Results therefore add to any earlier content: lots 3
                    ' then 7 give "3, 7".
                    If Variaveis.loteIndisponivel.Length = 0 Then
                        separador = ""
                    Else
                        separador = ", "
                    End If

                    Variaveis.loteIndisponivel = Variaveis.loteIndisponivel + String.Format("{0}{1}", separador, loteConsulta)
                End If
            Next
        Next
    End Function
End Module
#End Region
#Region "Cálculos Faturamento"
Partial Public Module Funcoes
#Region "Cálculo do Faturamento"
    ''' <summary>
    ''' Spreads the difference between the invoice total and the quote total over an installment, in
    ''' proportion to the installment's share of the quote. Quote 1000, invoice 1100 and installment
    ''' 250 give 250 + 100 × 0.25 = 275.00. Multiplying and dividing by 100 cancel out, and the
    ''' Standard format rounds to two places before CDec reads the value back.
    ''' </summary>
    Private Function CalculaValorParcelaNota(ValorTotalOrcamento As Object, ValorTotalNota As Object, ValorParcelas As Object) As Decimal
        CalculaValorParcelaNota = CDec(Format((ValorParcelas + ((((ValorTotalNota - ValorTotalOrcamento) * (ValorParcelas / ValorTotalOrcamento)) * 100) / 100)), "Standard"))
    End Function
#End Region

End Module
#End Region

Partial Public Module Funcoes
    ''' <summary>
    ''' Tries progressively broader WHERE clauses and returns the first hit from
    ''' ObterProdutoPesquisa. When none match, non-numeric text falls back to a description search,
    ''' and a numeric code raises ProdutoNaoRetornadoException.
    ''' </summary>
    Public Function ObterProduto(SqlPesquisaProduto As String, CodigoProduto As String, Optional ObterServico As Boolean = False, Optional ExibirFormularioPesquisaServico As Boolean = False) As ADODB.Recordset
        Dim WhereProduto As String

        'BUSCA PRODUTO PELO CODIGO DE IDENTIFICAÇÃO
        If Not String.IsNullOrEmpty(CodigoProduto) Then
            ' This first pass runs only for the simplified invoicing form. Codes that are
            ' non-numeric or longer than 10 characters are matched against barcode and
            ' identification, with quotes doubled. Shorter numeric codes are matched against
            ' CD_MATERIAL.
            If frm_Chamou = NameOf(frm_Notas_Faturamento_Simplificado) Then

                WhereProduto = String.Format(" AND ({0})",
                                             If(String.IsNullOrEmpty(CodigoProduto) OrElse CodigoProduto.Length > 10 OrElse IsNumeric(CodigoProduto) = False,
                                                String.Format(" CD_CODBARRA = '{0}' OR CD_IDENTIFICACAO = '{1}'", CodigoProduto.Replace("'", "''"), CodigoProduto.Replace("'", "''")),
                                                String.Format("CD_MATERIAL = {0}", CodigoProduto)))

                ' The columns are prefixed with SEL_MATERIAIS, so the clause refers to that view's
                ' columns in the form's query.
                WhereProduto = If(frm_Chamou = NameOf(frm_Notas_Faturamento_Simplificado), WhereProduto.Replace("CD_MATERIAL", "SEL_MATERIAIS.CD_MATERIAL").Replace("CD_CODBARRA", "SEL_MATERIAIS.CD_CODBARRA").Replace("CD_IDENTIFICACAO", "SEL_MATERIAIS.CD_IDENTIFICACAO"), WhereProduto)

                Dim ProdutoEncontrado = ObterProdutoPesquisa(SqlPesquisaProduto, WhereProduto, ObterServico, ExibirFormularioPesquisaServico)

                If Not IsNothing(ProdutoEncontrado) Then
                    Return ProdutoEncontrado
                End If

            End If
        End If

        If IsNumeric(CodigoProduto) Then

            ' A scale barcode is decoded only when the code is not an existing identification
            ' code. An identification that happens to look like a scale barcode is therefore still
            ' found directly.
            Dim utilizaCodigoBarraBalanca As Boolean,
                produtoCodigoEncontrado As Boolean = retornarValorConsulta(Of Integer)(
                    String.Format("SELECT COUNT(*) FROM SEL_MATERIAIS WHERE CD_IDENTIFICACAO = '{0}'", CodigoProduto), 0, False
                ) <> 0

            utilizaCodigoBarraBalanca = IsCodigoBalanca(CodigoProduto) And produtoCodigoEncontrado = False

            If utilizaCodigoBarraBalanca Then
                Dim PdvConfiguracao = _contexto.
                    BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Pdv.PdvConfiguracao)(
                        Function(x) x.CodigoEmpresa = Codigo_Empresa AndAlso x.CodigoFilial = Codigo_Filial
                    ).FirstOrDefault

                ' The material code is read from the second character onward, using the digit
                ' count configured for the current company and branch: with 4 digits, "2001234"
                ' yields "0012".
                WhereProduto = String.Format(" AND (SEL_MATERIAIS.CD_MATERIAL = {0})", Mid(CodigoProduto, 2, PdvConfiguracao.NumeroDigitosCodbarraBalanca))
            Else
                ' Numeric codes of up to 10 characters are also tried as a material code; longer
                ' ones are tried only as a barcode or an identification.
                WhereProduto =
                     String.Format(" AND ({0} CD_CODBARRA = '{1}' OR CD_IDENTIFICACAO = '{2}')",
                                   If(CodigoProduto.Length > 10, "", String.Format("CD_MATERIAL = {0} OR", CodigoProduto)),
                                   CodigoProduto,
                                   CodigoProduto
                                  )
            End If

            WhereProduto = If(frm_Chamou = NameOf(frm_Notas_Faturamento_Simplificado), WhereProduto.Replace("CD_MATERIAL", "SEL_MATERIAIS.CD_MATERIAL").Replace("CD_CODBARRA", "SEL_MATERIAIS.CD_CODBARRA").Replace("CD_IDENTIFICACAO", "SEL_MATERIAIS.CD_IDENTIFICACAO"), WhereProduto)

            Dim ProdutoEncontrado = ObterProdutoPesquisa(SqlPesquisaProduto, WhereProduto, ObterServico, ExibirFormularioPesquisaServico)

            If Not IsNothing(ProdutoEncontrado) Then
                Return ProdutoEncontrado
            End If

        End If

        ' An optional fallback, controlled by a configuration flag. It does a prefix LIKE match on
        ' the product's identification or on any identification linked to it in
        ' TBL_MATERIAIS_CODIGOS_IDENTIFICACAO.
        Dim pesquisaCodigoIdentificacaoVinculados As Boolean = retornarValorConsulta(Of Boolean)("SELECT X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS FROM DBO.TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        If pesquisaCodigoIdentificacaoVinculados Then
            Dim codigoProdutoSql As String = If(CodigoProduto, "").Replace("'", "''")

            WhereProduto =
                String.Format("AND ((CD_IDENTIFICACAO LIKE '{0}%') OR (CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_IDENTIFICACAO LIKE '{0}%'))))", codigoProdutoSql)

            ' The replacements match only the outer parenthesised column names, so the inner
            ' subquery's columns stay unqualified.
            WhereProduto = If(frm_Chamou = NameOf(frm_Notas_Faturamento_Simplificado), WhereProduto.Replace("((CD_IDENTIFICACAO", "((SEL_MATERIAIS.CD_IDENTIFICACAO").Replace("(CD_MATERIAL", "(SEL_MATERIAIS.CD_MATERIAL"), WhereProduto)

            Dim ProdutoEncontrado = ObterProdutoPesquisa(SqlPesquisaProduto, WhereProduto, ObterServico, ExibirFormularioPesquisaServico)

            If Not IsNothing(ProdutoEncontrado) Then
                Return ProdutoEncontrado
            End If
        End If

        'NAO FOI ENCONTRADO O PRODUTO POR CODIGO DE BARRA OU POR CODIGO DE IDENTIFICAO,
        'ABRE O FORMULARIO COM O PARAMETRO DESCRICAO PREENCHIDO
        'VERIFICANDO SE É REFERENTE A SERVICOS OU PRODUTOS PELA VARIAVEL OBTERSERVICO
        If Not IsNumeric(CodigoProduto) Then
            ' Reached only when every code search has failed; a non-numeric entry is then treated
            ' as part of a description.
            Return ObterProdutoPesquisaDescricao(SqlPesquisaProduto, CodigoProduto, ObterServico, ExibirFormularioPesquisaServico)
        End If

        Throw New ProdutoNaoRetornadoException("Nenhum Produto Encontrado.")
    End Function
End Module
