' Loads a pipe-delimited financial import file into memory. Each "A" line becomes a
' DetalhamentoFinanceiro in Lancamentos, and each "A2" line becomes an
' ImportacaoDesdobramentoCustos tied to the latest "A" line by a running counter. A "B" line
' supplies the trailer's expected line count. The constructors that take a path create both lists
' and run the whole import before returning, so callers read the results straight after
' construction. Problems are reported through message boxes or Trata_Erros instead of being
' thrown, and ImportacaoFinalizada tells the caller whether the file was read to the end.
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados


Public Class ImportacaoFinanceira

#Region "Declarações"

    Private _Empresa As Integer = 0
    Private _Filial As Integer = 0
    Private _Moeda As Integer = 0
    Private _ContaCorrente As Integer = 0
    Private _CentroCusto As Integer = 0
    Private _ContaGerencial As Integer = 0
    Private _ContaContabil As Integer = 0
    Private _HistoricoContabil As Integer = 0
    Private _DtImportacao As Date = Busca_DataHora_Servidor(1)
    Private _TipoLancamento As String = ""
    ''' <summary>
    ''' Nothing until a constructor creates it; the parameterless constructor creates only this
    ''' list, so DesdobramentosCustos stays Nothing there until assigned from outside.
    ''' </summary>
    Private _Lancamentos As IList(Of DetalhamentoFinanceiro)
    Private _DesdobramentosCustos As List(Of ImportacaoDesdobramentoCustos)
    Private _Trailer As TrailerFinanceiro
    Private _ImportacaoFinalizada As Boolean

#End Region

#Region "Propriedades"

    Property Empresa As Integer
        Get
            Return _Empresa
        End Get
        Set(value As Integer)
            _Empresa = value
        End Set
    End Property

    Property Filial As Integer
        Get
            Return _Filial
        End Get
        Set(value As Integer)
            _Filial = value
        End Set
    End Property

    Property Moeda As Integer
        Get
            Return _Moeda
        End Get
        Set(value As Integer)
            _Moeda = value
        End Set
    End Property

    Property ContaCorrente As Integer
        Get
            Return _ContaCorrente
        End Get
        Set(value As Integer)
            _ContaCorrente = value
        End Set
    End Property

    Property CentroCusto As Integer
        Get
            Return _CentroCusto
        End Get
        Set(value As Integer)
            _CentroCusto = value
        End Set
    End Property

    Property ContaGerencial As Integer
        Get
            Return _ContaGerencial
        End Get
        Set(value As Integer)
            _ContaGerencial = value
        End Set
    End Property

    Property ContaContabil As Integer
        Get
            Return _ContaContabil
        End Get
        Set(value As Integer)
            _ContaContabil = value
        End Set
    End Property

    Property HistoricoContabil As Integer
        Get
            Return _HistoricoContabil
        End Get
        Set(value As Integer)
            _HistoricoContabil = value
        End Set
    End Property

    Private Property DtImportacao As Date
        Get
            Return _DtImportacao
        End Get
        Set(value As Date)
            _DtImportacao = value
        End Set
    End Property

    Property TipoLancamento As String
        Get
            Return _TipoLancamento
        End Get
        Set(value As String)
            _TipoLancamento = value
        End Set
    End Property

    Property Lancamentos As IList(Of DetalhamentoFinanceiro)
        Get
            Return _Lancamentos
        End Get
        Set(value As IList(Of DetalhamentoFinanceiro))
            _Lancamentos = value
        End Set
    End Property

    Property DesdobramentosCustos As List(Of ImportacaoDesdobramentoCustos)
        Get
            Return _DesdobramentosCustos
        End Get
        Set(value As List(Of ImportacaoDesdobramentoCustos))
            _DesdobramentosCustos = value
        End Set
    End Property

    Property Trailer As TrailerFinanceiro
        Get
            Return _Trailer
        End Get
        Set(value As TrailerFinanceiro)
            _Trailer = value
        End Set
    End Property

    Public ReadOnly Property OrigemImportacao As String
        Get
            Return "BAIXA REALIZADA VIA IMPORTAÇÃO"
        End Get
    End Property

    ''' <summary>
    ''' Only ImportarLancamentos sets this, through the private setter; on a new object it stays
    ''' False when the file has no lines.
    ''' </summary>
    Public Property ImportacaoFinalizada As Boolean
        Get
            Return _ImportacaoFinalizada
        End Get
        Private Set(value As Boolean)
            _ImportacaoFinalizada = value
        End Set
    End Property

#End Region

#Region "Métodos de inicialização"

    ''' <summary>
    ''' Both lists are replaced with new empty ones before importing, so a second call discards
    ''' earlier results; they must exist before ImportarLancamentos adds to them.
    ''' </summary>
    Friend Sub InicializarObjeto(CaminhoArquivoImportacao As String)
        Lancamentos = New List(Of DetalhamentoFinanceiro)
        DesdobramentosCustos = New List(Of ImportacaoDesdobramentoCustos)
        ImportarLancamentos(CaminhoArquivoImportacao)
    End Sub

    ''' <summary>
    ''' Creates only Lancamentos and reads no file, so ImportacaoFinalizada remains False and
    ''' Trailer remains Nothing.
    ''' </summary>
    Sub New()
        Try
            Lancamentos = New List(Of DetalhamentoFinanceiro)()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the import at once; the company and account codes stay 0 and TipoLancamento stays
    ''' empty.
    ''' </summary>
    Sub New(CaminhoArquivoImportacao As String)
        Try
            InicializarObjeto(CaminhoArquivoImportacao)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Argument order differs from the property order: contacontabil and historicocontabil come
    ''' before tipolancamento, and centroCusto and contaGerencial come after the file path. All
    ''' codes are stored before the import runs.
    ''' </summary>
    Sub New(empresa As Integer,
            filial As Integer,
            moeda As Integer,
            contacorrente As Integer,
            contacontabil As Integer,
            historicocontabil As Integer,
            tipolancamento As String,
            CaminhoArquivoImportacao As String,
            centroCusto As Integer,
            contaGerencial As Integer)
        Try
            Me.Empresa = empresa
            Me.Filial = filial
            Me.Moeda = moeda
            Me.ContaCorrente = contacorrente
            Me.ContaContabil = contacontabil
            Me.CentroCusto = centroCusto
            Me.ContaGerencial = contaGerencial
            Me.HistoricoContabil = historicocontabil
            Me.TipoLancamento = tipolancamento
            InicializarObjeto(CaminhoArquivoImportacao)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
        End Try
    End Sub

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Returns True only when the whole file, read into one string, contains no semicolon; a single
    ''' ';' anywhere rejects it. A read failure is logged and counts as invalid.
    ''' </summary>
    Private Function ValidarArquivoImportacao(CaminhoArquivoImportacao As String) As Boolean
        Dim RO As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
        Dim padrao As String = "(;)"
        Dim ER As Regex = New Regex(padrao, RO)
        Dim coincidencia As Boolean = False

        Try
            Using sr As New IO.StreamReader(CaminhoArquivoImportacao)
                coincidencia = ER.IsMatch(sr.ReadToEnd)
            End Using

            Return coincidencia = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites an eight-digit yyyyMMdd string as dd/MM/yyyy and converts it with CDate under the
    ''' current culture; input that does not match the pattern reaches CDate unchanged. On an
    ''' ArgumentException the error is logged and Date's default value is returned.
    ''' </summary>
    Private Function ConverterData(input As String) As Date
        Dim RO As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Dim padrao As String = "^([0-9]{4})([0-9]{2})([0-9]{2})$"
        Dim resultado As String = "$3/$2/$1"
        Dim dataConvertida As Date

        Dim e = New Regex(padrao, RO)

        Try
            dataConvertida = CDate(e.Replace(input, resultado))

        Catch ex As ArgumentException
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
        End Try

        Return dataConvertida
    End Function

    Private Sub ImportarLancamentos(CaminhoArquivoImportacao As String)
        Dim dtPagamento As String = ""
        Dim tipoDocumento As String

        Try
            ' The ArgumentNullException is caught by this method's outer Catch and logged, so the
            ' caller never receives it.
            If String.IsNullOrEmpty(CaminhoArquivoImportacao) Then
                Me.ImportacaoFinalizada = False
                Throw New ArgumentNullException("CaminhoArquivoImportacao",
                                                "O Caminho do Arquivo de Importação Financeira deve ser informado. Verifique a informação disponibilizada e tente novamente...")
            End If

            If ValidarArquivoImportacao(CaminhoArquivoImportacao) = False Then
                MsgBox("O arquivo de importação não está com o layout válido.", vbCritical, My.Application.Info.Title)
                Me.ImportacaoFinalizada = False
                Exit Sub
            End If

            ' Using closes the file on every Exit Sub inside the loop. Lines are split on '|'
            ' only, and the first field selects the record type regardless of letter case.
            Using MeuArquivo = New FileIO.TextFieldParser(CaminhoArquivoImportacao)
                MeuArquivo.TextFieldType = FieldType.Delimited
                MeuArquivo.SetDelimiters("|")
                Dim campos As String()
                ' Counts A lines; each A2 line receives the current value, linking it to the
                ' latest A line above it, and an A2 line before any A line gets 0.
                Dim identificacao As Integer = 0

                Do While Not MeuArquivo.EndOfData
                    Try
                        campos = MeuArquivo.ReadFields
                        ' An A line needs at least 11 fields, or indexing throws and the per-line
                        ' Catch stops the import. Fields 0, 1, 5, 6, 7 and 10 must not be empty.
                        ' LineNumber already points to the next line, so LineNumber - 1 names the
                        ' line just read; after the last line it is -1 and the empty-field check
                        ' does not run.
                        If "A".Equals(campos(0).ToUpper) Then
                            '   Tipo 01
                            If (String.IsNullOrEmpty(campos(0)) OrElse String.IsNullOrEmpty(campos(1)) OrElse String.IsNullOrEmpty(campos(5)) OrElse String.IsNullOrEmpty(campos(6)) OrElse String.IsNullOrEmpty(campos(7)) OrElse String.IsNullOrEmpty(campos(10))) And MeuArquivo.LineNumber <> -1 Then
                                MsgBox("O Conteúdo na linha " & MeuArquivo.LineNumber - 1 & " do arquivo a ser importado não é valido. O processo de importação foi interrompido.", vbCritical, My.Application.Info.Title)
                                Me.ImportacaoFinalizada = False
                                Exit Sub
                            End If
                            ' Field 10 goes through ConverterData and is kept as dd/MM/yyyy text,
                            ' which Date.Parse turns back into a Date when the entry is added.
                            dtPagamento = Date.Parse(CStr(ConverterData(campos(10)))).ToString("dd/MM/yyyy")

                            '   Verifica a existencia do código de tipo de documento
                            tipoDocumento = If(campos.Length = 12, campos(11), "")

                            ' Incremented before the entry is added, so the first A line gets 1.
                            ' In the call below fields 2, 3, 4, 8 and 9 become 0 when blank, 5 and
                            ' 6 must be integers, and 7 must be a number. Field 11 is the document
                            ' type only when the line has exactly 12 fields.
                            identificacao += 1

                            '   Adiciona o novo lançamento a coleção de itens a serem inseridos
                            AdicionarLancamento(campos(0), campos(1), If(String.IsNullOrEmpty(campos(2)), 0, Convert.ToInt32(campos(2))), If(String.IsNullOrEmpty(campos(3)), 0, Convert.ToInt32(campos(3))), If(String.IsNullOrEmpty(campos(4)), 0, Convert.ToInt32(campos(4))), CType(campos(5), Integer), CType(campos(6), Integer), CType(campos(7), Double), If(String.IsNullOrEmpty(campos(8)), 0, CType(campos(8), Double)), If(String.IsNullOrEmpty(campos(9)), 0, CType(campos(9), Double)), Date.Parse(dtPagamento), tipoDocumento, identificacao)
                        ElseIf ("A2".Equals(campos(0).ToUpper)) Then
                            ' Any conversion or missing-field error while parsing an A2 line
                            ' reaches the per-line Catch and stops the import.
                            DesdobramentosCustos.Add(carregarDadosDesdobramentoCustos(campos, identificacao))
                        Else
                            If "B".Equals(campos(0).ToUpper) Then
                                If String.IsNullOrEmpty(campos(0)) Or String.IsNullOrEmpty(campos(1)) Then
                                    MsgBox("O Conteúdo na linha " & MeuArquivo.LineNumber - 1 & " do arquivo a ser importado não é valido. O processo de importação foi interrompido.", vbCritical, My.Application.Info.Title)
                                    Me.ImportacaoFinalizada = False
                                    Exit Sub
                                End If
                                ' Field 1 must be an integer, or the per-line Catch stops the
                                ' import; a later B line replaces this trailer.
                                Me.Trailer = New TrailerFinanceiro(Convert.ToInt32(campos(1)))

                                ' The expected count is A lines plus A2 lines plus the trailer
                                ' itself: 3 A lines and 2 A2 lines need a trailer of 6. A mismatch
                                ' only warns, and reading continues.
                                If Me.Trailer.QtdLinhas <> (Me.Lancamentos.Count + Me.DesdobramentosCustos.Count + 1) Then
                                    MsgBox("Existe divergência no total de linhas infomadas no arquivo de importação em relação ao total de linhas que foram importadas pelo sistema. " & Environment.NewLine & "Verifique se as informações carregadas estão corretas.", vbExclamation, My.Application.Info.Title)
                                    Me.ImportacaoFinalizada = True
                                End If
                            Else
                                ' Any record type other than A, A2 or B stops the import.
                                MsgBox("Arquivo não está formatado corretamente. Verifique o arquivo.", vbExclamation, My.Application.Info.Title)
                                Me.ImportacaoFinalizada = False
                                Exit Sub
                            End If
                        End If
                        ' Set after every accepted line, so the final value is True only when the
                        ' last line read was accepted. Entries added before an early exit stay in
                        ' the lists, so callers rely on this flag rather than on list contents.
                        Me.ImportacaoFinalizada = True

                    Catch ex As MalformedLineException
                        MsgBox("Campos obrigatórios não informados corretamente. " & ex.Message, vbExclamation, My.Application.Info.Title)
                        Me.ImportacaoFinalizada = False
                        Exit Sub
                    Catch ex As Exception
                        Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
                        ' Any other error on a line is logged and the import is stopped, so it
                        ' is not marked finished.
                        Me.ImportacaoFinalizada = False
                        Exit Sub
                    End Try
                Loop
            End Using
        Catch ex As Exception
            ' Reached for an empty path and for errors outside the per-line handler, such as
            ' failing to open the file.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString(), Nothing)
            Me.ImportacaoFinalizada = False
        End Try
    End Sub

    ''' <summary>
    ''' Copies one A line's converted fields into a new DetalhamentoFinanceiro; identificador is the
    ''' counter that links it to the A2 lines that follow. A failure is rethrown as a plain
    ''' Exception with the same message, which the per-line Catch in ImportarLancamentos logs before
    ''' stopping.
    ''' </summary>
    Private Sub AdicionarLancamento(id As String,
                                    nrCpfCnpj As String,
                                    cdContaCorrente As Integer,
                                    cdHistorico As Integer,
                                    cdContaContabil As Integer,
                                    nrDocumento As Integer,
                                    nrParcela As Integer,
                                    vlPagamento As Double,
                                    vlJuro As Double,
                                    vlDesconto As Double,
                                    dtPagamento As Date,
                                    especie As String,
                                    identificador As Integer)
        Try

            Lancamentos.Add(New DetalhamentoFinanceiro() With {
                                .Id = id,
                                .NrCpfCnpj = nrCpfCnpj,
                                .ContaCorrente = cdContaCorrente,
                                .HistoricoContabil = cdHistorico,
                                .ContaContabil = cdContaContabil,
                                .NrDocumento = nrDocumento,
                                .NrParcela = nrParcela,
                                .VlPagamento = vlPagamento,
                                .VlJuro = vlJuro,
                                .VlDesconto = vlDesconto,
                                .DtPagamento = dtPagamento,
                                .Especie = especie,
                                .Identificador = identificador
                            })
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one cost breakdown from an A2 line, which needs at least 15 fields or indexing
    ''' throws. With no As clause the function returns Object, converted when added to
    ''' DesdobramentosCustos. Fields 2 and 5 must be integers; fields 4, 6, 7 and 8 become Nothing
    ''' when blank.
    ''' </summary>
    Private Function carregarDadosDesdobramentoCustos(conteudoLinha As String(), identificador As Integer)
        Dim dataString As String = String.Empty
        Dim desdobramentoItemCusto As New ImportacaoDesdobramentoCustos

        desdobramentoItemCusto.codigoItem = CLng(identificador)
        desdobramentoItemCusto.numeroDocumento = conteudoLinha(1)
        desdobramentoItemCusto.numeroParcela = CInt(conteudoLinha(2))
        If conteudoLinha(4) <> "" Then
            desdobramentoItemCusto.codigoContaGerencial = CInt(conteudoLinha(4))
        Else
            desdobramentoItemCusto.codigoContaGerencial = Nothing
        End If
        desdobramentoItemCusto.codigoCentroCusto = CInt(conteudoLinha(5))
        If conteudoLinha(6) <> "" Then
            desdobramentoItemCusto.codigoVeiculo = CInt(conteudoLinha(6))
        Else
            desdobramentoItemCusto.codigoVeiculo = Nothing
        End If
        If conteudoLinha(7) <> "" Then
            desdobramentoItemCusto.codigoObra = CInt(conteudoLinha(7))
        Else
            desdobramentoItemCusto.codigoObra = Nothing
        End If
        If conteudoLinha(8) <> "" Then
            desdobramentoItemCusto.codigoColaborador = CInt(conteudoLinha(8))
        Else
            desdobramentoItemCusto.codigoColaborador = Nothing
        End If
        ' Removing '/' and '.' reduces yyyy/MM/dd, yyyy.MM.dd and yyyyMMdd to yyyyMMdd; characters
        ' 1-4, 5-6 and 7-8 are then taken as year, month and day and rebuilt as dd/MM/yyyy for
        ' CDate.
        dataString = Replace(Replace(conteudoLinha(9), "/", ""), ".", "")
        desdobramentoItemCusto.dataLancamento = CDate(Mid(Trim(dataString), 7, 2) & "/" & Mid(Trim(dataString), 5, 2) & "/" & Mid(Trim(dataString), 1, 4))
        ' Only year and month come from the file here: the reduced text is read as yyyyMM and
        ' given to CDate as MM/yyyy.
        dataString = Replace(Replace(conteudoLinha(10), "/", ""), ".", "")
        desdobramentoItemCusto.dataCompetencia = CDate(Mid(Trim(dataString), 5, 2) & "/" & Mid(Trim(dataString), 1, 4))
        ' The payment date is optional; a blank field gives Date.MinValue instead of a parsed
        ' date.
        If conteudoLinha(11) <> "" Then
            dataString = Replace(Replace(conteudoLinha(11), "/", ""), ".", "")
            desdobramentoItemCusto.dataPagamento = CDate(Mid(Trim(dataString), 7, 2) & "/" & Mid(Trim(dataString), 5, 2) & "/" & Mid(Trim(dataString), 1, 4))
        Else
            desdobramentoItemCusto.dataPagamento = Date.MinValue
        End If
        ' CDec reads the percentage and value with the current culture's decimal separator; a
        ' blank field becomes Nothing.
        If conteudoLinha(12) <> "" Then
            desdobramentoItemCusto.percentualCusto = CDec(conteudoLinha(12))
        Else
            desdobramentoItemCusto.percentualCusto = Nothing
        End If
        If conteudoLinha(13) <> "" Then
            desdobramentoItemCusto.valorCusto = CDec(conteudoLinha(13))
        Else
            desdobramentoItemCusto.valorCusto = Nothing
        End If
        desdobramentoItemCusto.observacao = conteudoLinha(14)
        ' Both user fields take Codigo_Usuario through CInt, not anything from the file.
        desdobramentoItemCusto.codigoUsuario = CInt(Codigo_Usuario)
        desdobramentoItemCusto.codigoUsuarioAT = CInt(Codigo_Usuario)
        Return desdobramentoItemCusto
    End Function

#End Region

End Class

''' <summary>
''' Holds an import file's trailer: Id stays "B" except through subclasses, and QtdLinhas is the
''' count that ImportarLancamentos compares with the lines it loaded.
''' </summary>
Public Class TrailerFinanceiro
    Private _Id As String = "B"
    Private _QtdLinhas As Integer = 0

    Public Property Id As String
        Get
            Return _Id
        End Get
        Protected Set(ByVal value As String)
            _Id = value
        End Set
    End Property

    Public Property QtdLinhas As Integer
        Get
            Return _QtdLinhas
        End Get
        Set(ByVal value As Integer)
            _QtdLinhas = value
        End Set
    End Property

    Public Sub New(qtdLinhas As Integer)
        Me.QtdLinhas = qtdLinhas
    End Sub
End Class
