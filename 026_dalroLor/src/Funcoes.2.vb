' Shared database helpers for the forms: next-key, count and sum lookups; currency description,
' quote and conversion; checks of semicolon-separated code lists; server date and time; state
' comparison between branch and entity; NF-e code labels; and state registration checks and masks.
' Most ADODB helpers build SQL on the shared connection CnBanco, open a client-side recordset
' through Abrir_RecordSet, read one field and close it, while the currency and list helpers query
' through RepositorioBaseEmpresarial.ObterInstancia or retornarValorConsulta. Table names, fields
' and filters are pasted into the SQL as given, so callers must pass valid SQL fragments. The
' currency helpers chain: the lock check falls back to BuscarMoedaPadrao, and both conversions
' read the latest quote from BuscarCotacaoMoeda.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Extensions

Partial Public Module Funcoes

#Region "Atributos"
#End Region

    ''' <summary>
    ''' Returns MAX(Campo) + 1 over the rows the filter selects; ISNULL turns the NULL of an empty
    ''' table into 0, so the first key is 1, and a highest value of 41 yields 42.
    ''' </summary>
    Public Function Busca_MaxItem(ByVal Campo As String, ByVal Tabela As String, Optional ByVal Filtro As String = "") As Long
        ' The caller reports an error and stops, so it writes no record with key 0.
        If Len(Tabela) = 0 Then
            Busca_MaxItem = 0
            Exit Function
        End If

        Dim rs As New ADODB.Recordset
        Dim Seek_SQL As String = ""

        With rs
            .ActiveConnection = CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        ' A blank or all-space filter drops the WHERE clause, so the maximum covers the whole
        ' table.
        If Trim(Filtro) <> "" Then
            Seek_SQL = "Select ISNULL(MAX(" & Campo & "),0) As MAX FROM " & Tabela & " WHERE " & Filtro
        Else
            Seek_SQL = "Select ISNULL(MAX(" & Campo & "),0) As MAX FROM " & Tabela
        End If

        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
        Seek_SQL = String.Empty

        Dim newID As Long = rs.Fields("MAX").Value + 1

        rs.Close()
        rs = Nothing

        Busca_MaxItem = newID

    End Function

    ''' <summary>
    ''' Returns True when at least one row matches; on zero rows it shows its own warning before
    ''' returning False, so callers need not show one. An exception goes to Trata_Erros and the
    ''' function then returns its default, False.
    ''' </summary>
    Public Function Busca_RecordCount(Tabela As String, Filtro As String) As Boolean
        Try
            If Len(Tabela) = 0 Then
                Return False
            End If

            Dim Seek_SQL As String = ""
            Dim Encontrou As Boolean = False

            Seek_SQL = "Select COUNT(*) As TOTAL FROM " & Tabela & " WHERE " & Filtro
            If Seek_SQL.ToUpper.IndexOf(" JOIN ") < 0 Then
                Seek_SQL = Replace(Seek_SQL, " WHERE ", " With (NOLOCK) WHERE ", 1, , CompareMethod.Binary)
            End If

            If Len(Tabela) = 0 Then
                Busca_RecordCount = False
                Exit Function
            End If

            Dim rs As New ADODB.Recordset
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' WHERE is added only when Filtro is not blank, so an empty filter counts every row of
            ' the table.
            Seek_SQL = "Select COUNT(*) As TOTAL FROM " & Tabela & If(Trim(Filtro) <> "", " WHERE " & Filtro, "")
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
            Seek_SQL = String.Empty

            ' COUNT(*) always returns one row, so the field can be read even when nothing matches.
            If rs.Fields("TOTAL").Value = 0 Then
                MsgBox("Não Existem Dados a Serem Listados." + vbCr + "Verifique seus critérios de pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Encontrou = False
            Else
                Encontrou = True
            End If

            rs.Close()
            rs = Nothing

            Busca_RecordCount = Encontrou

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza Do Evento " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sums Campo over the filtered rows; SUM gives NULL when no row matches, which is mapped to 0.
    ''' The total is stored in a Long, so a fractional sum is rounded to a whole number.
    ''' </summary>
    Public Function Busca_SUM(ByVal Campo As String, ByVal Tabela As String, ByVal Filtro As String) As Long
        If Len(Tabela) = 0 Then
            Busca_SUM = 0
        Else
            Dim rs As New ADODB.Recordset
            Dim Encontrou As Long = 0

            rs.ActiveConnection = CnBanco
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' IIf is safe to use here because both branches are plain strings; a blank filter
            ' leaves just a trailing space after the table name.
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, $"Select SUM({Campo}) As TOTAL FROM {Tabela} {IIf(Not String.IsNullOrWhiteSpace(Filtro), $"WHERE {Filtro}", "")}")

            If Not IsDBNull(rs.Fields("TOTAL").Value) Then
                Encontrou = rs.Fields("TOTAL").Value
            Else
                Encontrou = 0
            End If

            rs.Close()
            rs = Nothing

            Busca_SUM = Encontrou
        End If
    End Function

    ''' <summary>
    ''' Returns the number of filtered rows, or 0 for an empty table name; COUNT(*) yields one row
    ''' even when nothing matches, so the read never finds an empty recordset.
    ''' </summary>
    Public Function Busca_Count(ByVal Tabela As String, ByVal Filtro As String) As Long
        If Len(Tabela) = 0 Then
            Busca_Count = 0
            Exit Function
        End If

        Dim rs As New ADODB.Recordset
        rs.ActiveConnection = CnBanco
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, $"SELECT COUNT(*) AS TOTAL FROM {Tabela} {IIf(Not String.IsNullOrWhiteSpace(Filtro), $"WHERE {Filtro}", "")}")

        Dim Encontrou As Long = rs.Fields("TOTAL").Value
        rs.Close()
        rs = Nothing

        Busca_Count = Encontrou
    End Function

    ''' <summary>
    ''' True means the value in converted currency must be locked: that happens when the effective
    ''' currency code is above 1, code 1 being the one the conversion helpers leave unconverted. A
    ''' blank selection falls back to the contract's default currency, and a non-numeric selection
    ''' becomes 0 and so False. Example: selection "" and contract currency 3 gives True.
    ''' </summary>
    Public Function ControlarBloqueioValorConvertidoContrato(ByVal codigoMoedaSelecionada As String, ByVal codigoContrato As String) As Boolean
        If codigoContrato = "" Then Return False

        Dim codigoMoeda As Integer = 0
        If codigoMoedaSelecionada = "" Then
            codigoMoeda = BuscarMoedaPadrao(codigoContrato)
        Else
            codigoMoeda = ToInteger(codigoMoedaSelecionada, 0)
        End If

        Return codigoMoeda > 1
    End Function

    ''' <summary>
    ''' Only a code that parses as Long reaches the query, and it is inserted as the parsed number;
    ''' blank or non-numeric codes return "" without touching the database.
    ''' </summary>
    Public Function BuscarDescricaoMoeda(ByVal codigoMoeda As String) As String
        If codigoMoeda = "" Then Return ""
        Dim codigo As Long
        If Not Long.TryParse(codigoMoeda, codigo) Then Return ""
        Dim query As String = $"SELECT ISNULL(DS_MOEDA, '')
                    FROM TBL_FINANCEIRO_MOEDAS
                    WHERE CD_MOEDA = {codigo}"

        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(query)
    End Function

    ''' <summary>
    ''' Reads the contract's default currency; ISNULL maps a contract without currency to 0, and a
    ''' blank or non-numeric contract code returns 0 without a query.
    ''' </summary>
    Public Function BuscarMoedaPadrao(ByVal codigoContrato As String) As Integer
        If codigoContrato = "" Then Return 0

        Dim codigo As Long
        If Not Long.TryParse(codigoContrato, codigo) Then Return 0

        Dim query As String = $"SELECT ISNULL(CD_MOEDA, 0) FROM TBL_CONTRATOS_GESTAO WHERE CD_CONTRATO = {codigo}"
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(query)
    End Function

    ''' <summary>
    ''' Turns a foreign amount back into the base currency by multiplying by the latest quote,
    ''' rounded to the configured unit-price decimals both before and after. Example with 2
    ''' decimals: quote 5.4321 becomes 5.43, and 10 gives 54.30. Code "" or "1" needs no conversion
    ''' and returns zero passed through ConverterValorCasasDecimais.
    ''' </summary>
    Public Function CalcularConversaoMoedaReversa(ByVal codigoMoeda As String, ByVal valorConvertido As Decimal) As Decimal
        Dim nrCasasDecimais As Integer = ObterNumeroCasasDecimaisValorUnitario()
        If codigoMoeda = "" Or codigoMoeda = "1" Then Return ConverterValorCasasDecimais(nrCasasDecimais, 0D)

        Dim cotacao As Decimal = BuscarCotacaoMoeda(codigoMoeda)
        Return Math.Round(Math.Round(cotacao, nrCasasDecimais) * valorConvertido, nrCasasDecimais)
    End Function

    ''' <summary>
    ''' With conversao True the base amount is divided by the quote, otherwise multiplied. A quote
    ''' of zero or less returns 0, which keeps the division from failing. Example with 2 decimals:
    ''' 100.456 rounds to 100.46, and a quote of 5 gives 20.09 when dividing or 502.30 when
    ''' multiplying.
    ''' </summary>
    Public Function CalcularConversaoMoeda(ByVal codigoMoeda As String, ByVal valorReal As Decimal, ByVal conversao As Boolean) As Decimal
        Dim nrCasasDecimais As Integer = ObterNumeroCasasDecimaisValorUnitario()

        If codigoMoeda = "" Or codigoMoeda = "1" Then
            Return ConverterValorCasasDecimais(nrCasasDecimais, 0D)
        End If

        Dim cotacao As Decimal = BuscarCotacaoMoeda(codigoMoeda)
        If cotacao <= 0 Then
            Return 0
        End If

        ' Math.Round uses to-even rounding on midpoints, so 2.345 at two places becomes 2.34, not
        ' 2.35.
        Dim realSemFormatar As Decimal = Math.Round(valorReal, nrCasasDecimais)

        Return Math.Round(If(conversao, realSemFormatar / cotacao, realSemFormatar * cotacao), nrCasasDecimais)
    End Function

    ''' <summary>
    ''' Sorting by DT_COTACAO descending with TOP 1 picks the most recent quote; a non-numeric code
    ''' returns 0, which CalcularConversaoMoeda treats as no quote.
    ''' </summary>
    Public Function BuscarCotacaoMoeda(ByVal codigoMoeda As String) As Decimal
        Dim codigo As Long
        If Not Long.TryParse(codigoMoeda, codigo) Then Return 0

        Dim query As String = $"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {codigo} ORDER BY DT_COTACAO DESC"
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(query)
    End Function

    ''' <summary>
    ''' Checks a semicolon-separated list of branch codes against TBL_EMPRESAS_FILIAIS, with the
    ''' same messages as VerificarCadastrosMultiSelecao.
    ''' </summary>
    Public Function VerificaCadastrosFiliais(textoParaValidacao As String) As String
        Return VerificarCadastrosMultiSelecao(textoParaValidacao, "TBL_EMPRESAS_FILIAIS", "CD_FILIAL")
    End Function

    ''' <summary>
    ''' The setting is read per company, branch and user from the global codes of the current
    ''' session, so it depends on those globals being set before the call.
    ''' </summary>
    Public Function retornaCampoOrdenacaoNfeCompra() As Boolean
        Dim query As String = $"SELECT NR_ORDENACAO_ITEM_NF_COMPRA FROM TBL_CONFIGURACOES_COMPRAS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial} AND CD_USUARIO = {Codigo_Usuario}"
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(query)
    End Function

    ''' <summary>
    ''' Returns "" when the text is empty or every code exists, otherwise the message for the first
    ''' bad code. Example: "3;7" with 7 missing returns the message naming 7. An empty element, as
    ''' in "1;;2" or a trailing ";", stops the check with the semicolon message.
    ''' </summary>
    Public Function VerificarCadastrosMultiSelecao(textoParaValidacao As String, nomeTabela As String, nomeCampoCodigo As String) As String
        Try
            If textoParaValidacao <> "" Then

                Dim listaFilial As String() = Split(textoParaValidacao, ";")

                For Each Filial As String In listaFilial
                    If Filial = "" Then
                        Return "Existem simbolos de ponto e virgula denecessários"
                    End If

                    ' Non-numeric entries are reported as not registered, and only text that
                    ' parses as a number goes into the filter.
                    If Not Long.TryParse(Filial, Nothing) Then
                        Return $"Código {Filial} não esta cadastrado!"
                    End If

                    ' Existence is tested with Busca_Count on a filter of the form "(field =
                    ' code)", so a count of zero means the code is missing.
                    If Busca_Count(nomeTabela, $"({nomeCampoCodigo} = {Filial})") <= 0 Then
                        Return $"Código {Filial} não esta cadastrado!"
                    End If
                Next
            End If

            Return ""
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return "Não foi possível validar os códigos informados."
        End Try
    End Function

    ''' <summary>
    ''' Applies the same list rules as VerificarCadastrosMultiSelecao, but tests existence by
    ''' selecting the code column through retornarValorConsulta with "" as the default, so an empty
    ''' result means the code is missing.
    ''' </summary>
    Public Function VerificarCadastroMultiSelecaoAvancado(textoParaValidacao As String, tabela As String, campoCodigo As String) As String
        Try
            If textoParaValidacao <> "" Then

                Dim listaIds As String() = Split(textoParaValidacao, ";")

                For Each id In listaIds
                    If id = "" Then
                        Return "Existem simbolos de ponto e virgula denecessários"
                    End If

                    If Not Long.TryParse(id, Nothing) Then
                        Return $"Código {id} não esta cadastrado!"
                    End If

                    If retornarValorConsulta(Of String)($"select {campoCodigo} from {tabela} where {campoCodigo} = {id}", "", False) = "" Then
                        Return $"Código {id} não esta cadastrado!"
                    End If
                Next
            End If

            Return ""
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return "Não foi possível validar os códigos informados."
        End Try
    End Function

    ''' <summary>
    ''' Counts distinct values of Campo among the filtered rows: GROUP BY returns one row per value,
    ''' and the recordset's row count is that number. Example: values A, A, B give 2; rows where
    ''' Campo is NULL add one more group. WHERE is always appended, so Filtro must not be blank.
    ''' </summary>
    Public Function Busca_Count_Agrupado(ByVal Campo As String, ByVal Tabela As String, ByVal Filtro As String) As Long
        Try
            If Len(Tabela) = 0 Then
                Busca_Count_Agrupado = 0
                Exit Function
            End If

            Dim rs As New ADODB.Recordset
            Dim Encontrou As Long
            Dim Seek_SQL As String

            With rs
                .ActiveConnection = CnBanco
                ' A client-side cursor fills the whole recordset locally, which lets RecordCount
                ' report the real row count instead of -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Seek_SQL = "SELECT COUNT(" & Campo & ") AS TOTAL FROM " & Tabela & " WHERE " & Filtro & " GROUP BY " & Campo

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
            Seek_SQL = String.Empty

            Encontrou = rs.RecordCount

            rs.Close()
            rs = Nothing

            Busca_Count_Agrupado = Encontrou
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Reads GETDATE() from the server, and command then drops parts by formatting and parsing
    ''' back: 1 keeps the date at midnight, 2 keeps hours and minutes, 3 keeps the time to the
    ''' second, 4 drops milliseconds, 6 keeps the date written with dashes, and any other value
    ''' returns the full value. CDate parses with the current culture, so the day-first patterns
    ''' need a culture that reads day before month.
    ''' </summary>
    Public Function Busca_DataHora_Servidor(Optional ByVal command As Byte = 0) As Date
        Dim NewDateTime As Date = viewModel.GetRecordsetValue(Of Date)("GETDATE() AS DT_SERVIDOR", "", "")

        Select Case command
            Case 1
                Return CDate(Format(NewDateTime, "dd/MM/yyyy"))
            Case 2
                Return CDate(Format(NewDateTime, "HH:mm"))
            Case 3
                Return CDate(Format(NewDateTime, "HH:mm:ss"))
            Case 4
                Return CDate(Format(NewDateTime, "dd/MM/yyyy HH:mm:ss"))
            Case 6
                Return CDate(Format(NewDateTime, "dd-MM-yyyy"))
            Case Else
                Return NewDateTime
        End Select
    End Function

    ''' <summary>
    ''' Returns the server's current time as text, with eight digits for year, month and day, a
    ''' space, then 24-hour time with seconds.
    ''' </summary>
    Public Function FormatNowDateToString() As String
        Return viewModel.GetRecordsetValue(Of Date)("GETDATE() AS DT_SERVIDOR", "", "").ToString("yyyyMMdd HH:mm:ss")
    End Function

    ''' <summary>
    ''' True when the branch's state equals the entity's state. The branch's state comes from the
    ''' city of the entity the branch points to, and the entity's state from its own city. A missing
    ''' row makes the field read fail, so that case ends in the catch and the function returns its
    ''' default, False.
    ''' </summary>
    Public Function Verifica_UF_Filial_Entidade(ByVal Cd_Filial As Integer, ByVal Cd_Entidade As Integer) As Boolean
        Try
            ' DoEvents lets the status bar repaint before the queries block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando UF da Entidade / Filial." : System.Windows.Forms.Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim Seek_SQL As String = ""
            Dim Ds_UF_Filial As String = ""
            Dim Ds_UF_Entidade As String = ""

            With rs
                .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Seek_SQL = "SELECT dbo.TBL_ENDERECO_CIDADES.DS_UF FROM dbo.TBL_EMPRESAS_FILIAIS INNER JOIN dbo.TBL_ENTIDADES ON dbo.TBL_EMPRESAS_FILIAIS.CD_ENTIDADE = dbo.TBL_ENTIDADES.CD_ENTIDADE INNER JOIN dbo.TBL_ENDERECO_CIDADES ON dbo.TBL_ENTIDADES.CD_CIDADE = dbo.TBL_ENDERECO_CIDADES.CD_CIDADE WHERE (dbo.TBL_EMPRESAS_FILIAIS.CD_FILIAL = " & Cd_Filial & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
            Seek_SQL = String.Empty

            Ds_UF_Filial = rs.Fields("DS_UF").Value
            rs.Close()

            Seek_SQL = "SELECT dbo.TBL_ENDERECO_CIDADES.DS_UF FROM dbo.TBL_ENTIDADES INNER JOIN dbo.TBL_ENDERECO_CIDADES ON dbo.TBL_ENTIDADES.CD_CIDADE = dbo.TBL_ENDERECO_CIDADES.CD_CIDADE WHERE (dbo.TBL_ENTIDADES.CD_ENTIDADE = " & Cd_Entidade & ")"
            ' The same recordset is reused, which works only because it was closed after the first
            ' read.
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
            Seek_SQL = String.Empty

            Ds_UF_Entidade = rs.Fields("DS_UF").Value
            rs.Close()

            rs = Nothing

            ' The two state codes are compared as exact strings, so case or padding differences
            ' count as different states.
            If Ds_UF_Entidade = Ds_UF_Filial Then
                Return True
            Else
                Return False
            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Maps an NF-e emission type code to its label; codes outside 1 to 7 fall back to "NORMAL".
    ''' </summary>
    Public Function Get_Tipo_NFe(ByVal Codigo As Long) As String
        Try
            Select Case Codigo
                Case 1 : Return "NORMAL"
                Case 2 : Return "CONTINGÊNCIA - FS"
                Case 3 : Return "CONTINGÊNCIA - SCAN"
                Case 4 : Return "CONTINGÊNCIA - DPEC"
                Case 5 : Return "CONTINGÊNCIA - FS DA"
                Case 6 : Return "CONTINGÊNCIA - SCAN SVC-AN"
                Case 7 : Return "CONTINGÊNCIA - SCAN SVC-RS"
                Case Else : Return "NORMAL"
            End Select

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return "NORMAL"
        End Try
    End Function

    ''' <summary>
    ''' Splits the entity's stored branch list on ";". A blank value gives an empty list, and in
    ''' Visual Basic a Nothing string also compares equal to "", so an entity without a value gives
    ''' an empty list too.
    ''' </summary>
    Private Function ObterFiliaisPermitidasSegregadas(codigoPesquisado As Integer) As List(Of String)
        Dim charSeparador As Char = ";"c
        Dim filiaisPermitidasSegregadas As String = ObterFiliaisPermitidasAgrupadas(codigoPesquisado)

        If filiaisPermitidasSegregadas = "" Then Return New List(Of String)
        Return filiaisPermitidasSegregadas.Split(charSeparador).ToList
    End Function

    Private Function ObterFiliaisPermitidasAgrupadas(codigoPesquisado As Integer) As String
        Return retornarValorConsulta(Of String)($"SELECT DS_FILIAL_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {codigoPesquisado}", Nothing, False)
    End Function

    ''' <summary>
    ''' The check matches whole items exactly, so branch 3 is found in "3;13" but not in "13;23".
    ''' </summary>
    Public Function FilialLogadaEstaPermitida(codigoPesquisado As Integer, codigoFilial As Integer) As Boolean
        Return ObterFiliaisPermitidasSegregadas(codigoPesquisado).Contains(CStr(codigoFilial))
    End Function

    ''' <summary>
    ''' Appends the logged-in branch to the given list and writes it to the entity in the global
    ''' Codigo_Pesquisado, not to an entity passed as a parameter. Example: "2;5" with branch 7
    ''' stores "2;5;7", and "" stores "7". Nothing checks for repeats, so the same branch can be
    ''' added twice.
    ''' </summary>
    Public Sub AdicionarFilialAtual(filiais As String)
        Dim filialPraAdicionar As Object = IIf(filiais = "", Codigo_Filial, $"{filiais};{Codigo_Filial}")
        CnBanco.Execute($"UPDATE TBL_ENTIDADES SET DS_FILIAL_ENTIDADE = '{Replace(CStr(filialPraAdicionar), "'", "''")}' WHERE CD_ENTIDADE = {Codigo_Pesquisado}")
    End Sub

    ''' <summary>
    ''' Maps an NF-e purpose code to its label; codes outside 1 to 6 fall back to "NORMAL".
    ''' </summary>
    Public Function Get_Finalidade_NFe(ByVal Codigo As Long) As String
        Try
            Select Case Codigo
                Case 1 : Return "NORMAL"
                Case 2 : Return "COMPLEMENTAR"
                Case 3 : Return "AJUSTE"
                Case 4 : Return "DEVOLUÇÃO DE MERCADORIA"
                Case 5 : Return "NOTA DE CRÉDITO"
                Case 6 : Return "NOTA DE DÉBITO"
                Case Else : Return "NORMAL"
            End Select

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return "NORMAL"
        End Try
    End Function

    ''' <summary>
    ''' Returns the entity's CPF/CNPJ, or "" when no entity has that code. A NULL column cannot be
    ''' assigned to the string, so it lands in the catch, which also returns "".
    ''' </summary>
    Public Function Get_CPFCNPJ(ByVal Cd_Entidade As Long) As String
        Try

            Dim rs As New ADODB.Recordset
            Dim Seek_SQL As String
            Dim Ds_CPFCNPJ As String = ""

            With rs
                .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Seek_SQL = "SELECT NR_CPFCNPJ FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Cd_Entidade

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
            Seek_SQL = String.Empty

            If rs.RecordCount > 0 Then
                Ds_CPFCNPJ = rs.Fields("NR_CPFCNPJ").Value
            Else
                Ds_CPFCNPJ = ""
            End If

            rs.Close()
            rs = Nothing

            Return Ds_CPFCNPJ

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Slashes, dashes and dots are removed first, so formatted and bare registrations are judged
    ''' alike. "" means valid, and any exception also yields the invalid message.
    ''' </summary>
    Public Function CheckIE(ByVal sIE As String, ByVal sUF As String) As String
        Try
            sIE = Replace(sIE, "/", "")
            sIE = Replace(sIE, "-", "")
            sIE = Replace(sIE, ".", "")

            If Not sIE.EhInscricaoEstadualValida(sUF) Then
                Return "Inscrição Estadual Inválida."
            End If

            Return ""
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return "Inscrição Estadual Inválida."
        End Try
    End Function

    ''' <summary>
    ''' Formats a state registration with its state's mask; a blank value or "ISENTO" returns
    ''' "ISENTO". On an exception, such as a state with no row, it returns the number without
    ''' separators.
    ''' </summary>
    Public Function Mascara_IE(ByVal Ds_UF As String, ByVal Nr_IE As String) As String
        Try
            Dim NewMaskedProvider As MaskedTextProvider
            Dim Seek_SQL As String

            Nr_IE = Replace(Nr_IE, ".", "")
            Nr_IE = Replace(Nr_IE, "/", "")
            Nr_IE = Replace(Nr_IE, "-", "")

            If Trim(Nr_IE) = "" Or Trim(Nr_IE) = "ISENTO" Then
                Return "ISENTO"
            End If

            Dim rs As New ADODB.Recordset
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Seek_SQL = "SELECT DS_MARCARA_INSCRICAO FROM DBO.TBL_ENDERECO_ESTADOS WHERE DS_UF = '" & Replace(Ds_UF, "'", "''") & "'"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, rs, Seek_SQL)
            Seek_SQL = String.Empty

            ' In a MaskedTextProvider mask a "." stands for the culture's decimal separator, so
            ' each dot is escaped to stay a literal dot in the output.
            Dim Ds_Mascara_IE As String = Replace(rs.Fields("DS_MARCARA_INSCRICAO").Value, ".", "\.")

            NewMaskedProvider = New MaskedTextProvider(Ds_Mascara_IE)
            ' The stripped digits fill the mask's positions in order, and ToString returns them
            ' with the mask's literals between; for example, mask "000.000.000" and "123456789"
            ' give "123.456.789".
            NewMaskedProvider.Set(Nr_IE)

            Nr_IE = NewMaskedProvider.ToString()

            rs.Close()
            rs = Nothing

            Return Nr_IE

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Nr_IE
        End Try
    End Function

End Module
