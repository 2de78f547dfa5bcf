' Looks up rows of DBO.TBL_LANCAMENTOS_SERIE for an entry to read its access key, status, document
' number or row count, and to detect an access key shared by other entries. Entries are keyed by
' company, branch and either CD_LANCAMENTO (origin NFV) or CD_NOTA. Numeric codes go through
' FormatarCodigoNumericoSql before being placed in SQL text, and each query fills a client-side
' ADODB recordset on CnBanco through Abrir_RecordSet. Several lookups show progress on the main
' form's status strip. Other helpers build and show modal search forms with extra toolbar buttons,
' toggle a balance tooltip label and show an entity's observation note.
Imports System.Math
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports SummaryDataGrid
Imports Application = System.Windows.Forms.Application
Imports DataGridView = System.Windows.Forms.DataGridView
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions

Partial Public Module Procedures
    ''' <summary>
    ''' Returns True, after a critical message, when the entry has an access key with status
    ''' 100 or 101. Returns False when no such key is found. When the lookup fails, the error is
    ''' reported inside ConsultarChaveAcessoLancamento and True is returned so the process stops.
    ''' </summary>
    Public Function IsDocumentoFaturadoSefaz(origemLancamento As String, codigoLancamento As String, codigoEmpresa As String, codigoFilial As String) As Boolean
        Dim numeroChaveAcesso As String = ""
        Dim statusNfeRetorno As Enums.Faturamento.EStatusNfe = 0

        Try
            ' The key and status arrive through the ByRef arguments; the empty initial key is what
            ' signals that no billed row was found.
            ConsultarChaveAcessoLancamento(origemLancamento, codigoLancamento, numeroChaveAcesso, statusNfeRetorno, codigoEmpresa, codigoFilial)
        Catch
            Return True
        End Try

        ' Trimming first means a key made only of spaces counts as absent, so the entry is not
        ' blocked.
        If String.IsNullOrWhiteSpace(Trim(numeroChaveAcesso)) Then
            Return False
        End If

        MsgBox("A T E N Ç Ã O ! ! !" & vbNewLine & vbNewLine &
               "ESTE DOCUMENTO JÁ ESTÁ FATURADO COM A CHAVE DE ACESSO NÚMERO:" & vbNewLine &
               numeroChaveAcesso & vbNewLine &
               "COM STATUS NA SEFAZ: " & $"{statusNfeRetorno} - {statusNfeRetorno.BuscarDescricaoEnumerador}" & vbNewLine & vbNewLine &
               "O PROCESSO NÃO PODERÁ CONTINUAR" & vbNewLine & vbNewLine &
               "INFORME O ADMINISTRADOR DO SISTEMA!",
               MsgBoxStyle.Critical +
               MsgBoxStyle.OkOnly,
               My.Application.Info.Title)

        ' Reached only when a key exists, after the user has been warned, so callers must stop
        ' their process on True.
        Return True
    End Function

    ''' <summary>
    ''' Only rows with CD_STATUS_NFE 100 or 101 are considered, and only the first returned row is
    ''' read. When nothing matches or an exception occurs, both ByRef outputs keep the caller's
    ''' values. An exception is reported and then raised to the caller.
    ''' </summary>
    Private Sub ConsultarChaveAcessoLancamento(origemLancamento As String, codigoLancamento As String, ByRef numeroChaveAcesso As String, ByRef statusNfeRetorno As Enums.Faturamento.EStatusNfe, codigoEmpresa As String, codigoFilial As String)
        Try
            Atualizar_Menu_Status("Aguarde... Verificando Existencia de Chave de Acesso para o Lançamento atual.")
            Dim RsLancamentosSerie As New Recordset 'limpando a varável
            With RsLancamentosSerie
                .ActiveConnection = CnBanco
                ' A client-side cursor gives RecordCount a real count; a server-side forward-only
                ' cursor may report -1 and fail the "> 0" tests below.
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            ' Trimmed and upper-cased here, so " nfv " selects CD_LANCAMENTO; the other lookups in
            ' this module compare Origem exactly, so "nfv" sends them to CD_NOTA.
            Dim campoCodigoLancamento = If(Trim(origemLancamento).ToUpper = "NFV", "CD_LANCAMENTO", "CD_NOTA")
            ' Every code is first parsed as Int64 and written back invariantly, so only plain
            ' integers reach the SQL text; non-numeric input throws before the query runs.
            Dim [select] = "SELECT * FROM DBO.TBL_LANCAMENTOS_SERIE " &
                         $"WHERE CD_EMPRESA = {FormatarCodigoNumericoSql(codigoEmpresa)} AND " &
                         $"      CD_FILIAL = {FormatarCodigoNumericoSql(codigoFilial)} AND " &
                         $"      {campoCodigoLancamento} = {FormatarCodigoNumericoSql(codigoLancamento)} AND " &
                         $"      (CD_STATUS_NFE = {100} OR CD_STATUS_NFE = {101})"
            Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, RsLancamentosSerie, [select]) 'RETORNANDO O RECORDSET COM VALOR

            If RsLancamentosSerie.RecordCount > 0 Then
                numeroChaveAcesso = Trim(RsLancamentosSerie.Fields("NR_CHAVE_NFE").Value)
                ' NaoEnviada is passed to ToEnum as the fallback for the stored status code.
                statusNfeRetorno = Trim(RsLancamentosSerie.Fields("CD_STATUS_NFE").Value).ToInt.ToEnum(Enums.Faturamento.EStatusNfe.NaoEnviada).Value
            End If
            RsLancamentosSerie.Close()

            RsLancamentosSerie = Nothing
            Atualizar_Menu_Status("Pronto.")
        Catch ex As Exception
            Call TratarException(ex, REFLECTION.MethodBase.GetCurrentMethod().Name, "")
            ' Rethrowing after the report lets IsDocumentoFaturadoSefaz tell a failed lookup from
            ' an empty result.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Long.Parse with NumberStyles.Integer accepts surrounding spaces and a leading sign, e.g. "
    ''' 00123 " becomes "123" and "-5" stays "-5"; "12a" raises FormatException and values past the
    ''' Int64 range raise OverflowException.
    ''' </summary>
    Private Function FormatarCodigoNumericoSql(valor As String) As String
        Return Long.Parse(Trim(valor), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Unlike ConsultarChaveAcessoLancamento, rows are not filtered by status, so any matching
    ''' row's key and status come back. When no row matches or an error occurs, both ByRef values
    ''' keep what the caller passed in. Errors are reported and swallowed.
    ''' </summary>
    Public Sub Retorna_Chave_Lancamento_Serie_Reprocessar(ByVal Origem As String, ByVal Lancamento As String, ByRef NrChave As String, ByRef StatusNFe As String, ByVal CodEmpresa As String, ByVal CodFilial As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Existencia de Chave de Acesso para o Lançamento atual."
            Lancamento = FormatarCodigoNumericoSql(Lancamento)
            CodEmpresa = FormatarCodigoNumericoSql(CodEmpresa)
            CodFilial = FormatarCodigoNumericoSql(CodFilial)
            ' Lets the status strip repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim RsLancamentosSerie As New Recordset 'limpando a varável
            Dim Sql_Sentenca As String = ""

            With RsLancamentosSerie
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            If Origem = "NFV" Then
                Sql_Sentenca = " SELECT *  FROM  DBO.TBL_LANCAMENTOS_SERIE WHERE CD_EMPRESA = " & CodEmpresa & "  AND CD_FILIAL = " & CodFilial & " AND CD_LANCAMENTO =  " & Lancamento & "  "
            Else
                Sql_Sentenca = " SELECT *  FROM  DBO.TBL_LANCAMENTOS_SERIE WHERE CD_EMPRESA = " & CodEmpresa & "  AND CD_FILIAL = " & CodFilial & " AND CD_NOTA =  " & Lancamento & "  "
            End If
            Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, RsLancamentosSerie, Sql_Sentenca) 'RETORNANDO O RECORDSET COM VALOR
            Sql_Sentenca = String.Empty

            If RsLancamentosSerie.RecordCount > 0 Then
                ' A NULL key becomes "" and a NULL status becomes 0, which is stored in the String
                ' argument as "0".
                NrChave = IIf(Not IsDBNull(RsLancamentosSerie.Fields("NR_CHAVE_NFE").Value), RsLancamentosSerie.Fields("NR_CHAVE_NFE").Value, "")
                StatusNFe = IIf(Not IsDBNull(RsLancamentosSerie.Fields("CD_STATUS_NFE").Value), RsLancamentosSerie.Fields("CD_STATUS_NFE").Value, 0)
            End If
            RsLancamentosSerie.Close()

            RsLancamentosSerie = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & REFLECTION.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns NR_DOCUMENTO from the first matching row, or 0 when nothing matches or any step
    ''' throws, including a bad code or a value that cannot convert to Integer.
    ''' </summary>
    Public Function Retorna_Nro_Documento_Serie(ByVal Origem As String, ByVal Lancamento As String, ByVal CodEmpresa As String, ByVal CodFilial As String) As Integer
        Dim Nro_Documento As Integer = 0

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Número do Documento para o Lançamento atual."
            Lancamento = FormatarCodigoNumericoSql(Lancamento)
            CodEmpresa = FormatarCodigoNumericoSql(CodEmpresa)
            CodFilial = FormatarCodigoNumericoSql(CodFilial)
            Application.DoEvents()

            Dim RsLancamentosSerie As New Recordset 'limpando a varável
            Dim Sql_Sentenca As String = ""

            With RsLancamentosSerie
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            If Origem = "NFV" Then
                Sql_Sentenca = " SELECT *  FROM  DBO.TBL_LANCAMENTOS_SERIE WHERE CD_EMPRESA = " & CodEmpresa & "  AND CD_FILIAL = " & CodFilial & " AND CD_LANCAMENTO =  " & Lancamento & "  "
            Else
                Sql_Sentenca = " SELECT *  FROM  DBO.TBL_LANCAMENTOS_SERIE WHERE CD_EMPRESA = " & CodEmpresa & "  AND CD_FILIAL = " & CodFilial & " AND CD_NOTA =  " & Lancamento & "  "
            End If
            Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, RsLancamentosSerie, Sql_Sentenca) 'RETORNANDO O RECORDSET COM VALOR
            Sql_Sentenca = String.Empty

            If RsLancamentosSerie.RecordCount > 0 Then
                Nro_Documento = RsLancamentosSerie.Fields("NR_DOCUMENTO").Value
            End If
            RsLancamentosSerie.Close()

            RsLancamentosSerie = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch Ex As Exception
            ' Reset so a failure after a partial read still returns 0.
            Nro_Documento = 0
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & REFLECTION.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

        Return Nro_Documento
    End Function

    ''' <summary>
    ''' Counts every row for the entry, whatever its NFe status.
    ''' </summary>
    Public Function Conta_Lancamento_Serie(ByVal Origem As String, ByVal Lancamento As String, ByVal CodEmpresa As String, ByVal CodFilial As String) As Integer
        Dim Total_Registros As Integer = 0

        Try
            frm_Principal.st_Status.Text = "Aguarde... Validando Lançamento/Série do Lançamento atual."
            Lancamento = FormatarCodigoNumericoSql(Lancamento)
            CodEmpresa = FormatarCodigoNumericoSql(CodEmpresa)
            CodFilial = FormatarCodigoNumericoSql(CodFilial)
            Application.DoEvents()

            Dim RsLancamentosSerie As New Recordset 'limpando a varável
            Dim Sql_Sentenca As String = ""

            With RsLancamentosSerie
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            If Origem = "NFV" Then
                Sql_Sentenca = " SELECT COUNT(*) AS QTD  FROM  DBO.TBL_LANCAMENTOS_SERIE WHERE CD_EMPRESA = " & CodEmpresa & "  AND CD_FILIAL = " & CodFilial & " AND CD_LANCAMENTO =  " & Lancamento & "  "
            Else
                Sql_Sentenca = " SELECT COUNT(*) AS QTD  FROM  DBO.TBL_LANCAMENTOS_SERIE WHERE CD_EMPRESA = " & CodEmpresa & "  AND CD_FILIAL = " & CodFilial & " AND CD_NOTA =  " & Lancamento & "  "
            End If
            Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, RsLancamentosSerie, Sql_Sentenca) 'RETORNANDO O RECORDSET COM VALOR
            Sql_Sentenca = String.Empty

            ' COUNT(*) always yields one row, so the first branch normally runs. The Else keeps 0
            ' should the recordset come back empty.
            If RsLancamentosSerie.RecordCount > 0 Then
                Total_Registros = RsLancamentosSerie.Fields("QTD").Value
            Else
                Total_Registros = 0
            End If
            RsLancamentosSerie.Close()

            RsLancamentosSerie = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch Ex As Exception
            Total_Registros = 0
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & REFLECTION.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

        Return Total_Registros
    End Function

    ''' <summary>
    ''' Counts rows carrying the given access key that belong to another entry. For example, rows
    ''' whose codes are 10, 10 and 25, checked with Cod_Lancamento = 10, give 1. Errors are reported
    ''' and give 0.
    ''' </summary>
    Public Function Conta_Chave_Acesso_Lancamento_Serie(ByVal Nr_Chave_NFE As String, ByVal Cod_Lancamento As Integer) As Integer
        Dim Total_Registros As Integer = 0
        Try
            Dim RsLancamentosSerie As New Recordset 'limpando a varável
            Dim strSQL As String = ""
            Dim Qtd_Chave_Duplicada As Integer = 0

            With RsLancamentosSerie
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            ' ISNULL takes CD_NOTA for rows with no CD_LANCAMENTO, so entries of either origin are
            ' compared through one column. Quotes are doubled so the key stays a single string
            ' literal.
            strSQL = "SELECT ISNULL(CD_LANCAMENTO, CD_NOTA) AS CD_LANCAMENTO FROM DBO.TBL_LANCAMENTOS_SERIE WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave_NFE, "'", "''") & "' "
            Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, RsLancamentosSerie, strSQL)
            strSQL = String.Empty

            If RsLancamentosSerie.RecordCount > 0 Then
                While Not RsLancamentosSerie.EOF
                    ' Rows belonging to the entry being checked are not counted, so a key used
                    ' only by that entry yields 0.
                    If Cod_Lancamento <> RsLancamentosSerie.Fields("CD_LANCAMENTO").Value Then
                        Qtd_Chave_Duplicada += 1
                    End If
                    RsLancamentosSerie.MoveNext()
                End While
            Else
                Qtd_Chave_Duplicada = 0
            End If
            RsLancamentosSerie.Close()

            RsLancamentosSerie = Nothing

            Total_Registros = Qtd_Chave_Duplicada
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & REFLECTION.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

        Return Total_Registros
    End Function

    ''' <summary>
    ''' Returns True only after listing the entries that share the key. The count is checked first,
    ''' so the full list is queried only when another entry uses the key. A failed count is reported
    ''' inside Conta_Chave_Acesso_Lancamento_Serie and yields 0, which means no duplicate here.
    ''' </summary>
    Public Function Exibe_Lancamentos_Chave_Duplicada(ByVal Nr_Chave_NFe As String, ByVal CodigoLancamento As Integer) As Boolean

        Dim Chave_Duplicada As Boolean = False

        Try
            If Conta_Chave_Acesso_Lancamento_Serie(Nr_Chave_NFe, CodigoLancamento) > 0 Then
                Dim RsLancamentosSerie As New Recordset 'limpando a varável
                Dim strSQL As String = ""

                With RsLancamentosSerie
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()
                End With

                ' Lists every row with the key, including the entry itself, ordered by CD_ID so
                ' the message follows insertion order.
                strSQL = "SELECT * FROM DBO.TBL_LANCAMENTOS_SERIE WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave_NFe, "'", "''") & "'  ORDER BY CD_ID "
                Abrir_RecordSet(REFLECTION.MethodBase.GetCurrentMethod().Name, "", 0, RsLancamentosSerie, strSQL)
                strSQL = String.Empty

                If RsLancamentosSerie.RecordCount > 0 Then
                    Dim Lancamentos As String = String.Empty

                    While Not RsLancamentosSerie.EOF
                        ' A NULL CD_LANCAMENTO marks the row as NFO and its CD_NOTA is shown;
                        ' otherwise it is NFV with CD_LANCAMENTO.
                        Lancamentos &= "Origem: " & IIf(IsDBNull(RsLancamentosSerie.Fields("CD_LANCAMENTO").Value), "NFO", "NFV") &
                                       " Lançamento: " & IIf(IsDBNull(RsLancamentosSerie.Fields("CD_LANCAMENTO").Value), RsLancamentosSerie.Fields("CD_NOTA").Value, RsLancamentosSerie.Fields("CD_LANCAMENTO").Value) & vbNewLine
                        RsLancamentosSerie.MoveNext()
                    End While

                    If Trim(Lancamentos) <> "" Then
                        MsgBox("A T E N Ç Ã O !" & vbNewLine &
                               vbNewLine &
                               vbNewLine &
                               "Foram encontrados lançamentos com a mesma chave de acesso deste documento." & vbNewLine &
                               "O Processo não pode continuar." & vbNewLine &
                               vbNewLine &
                               Lancamentos, MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                    Chave_Duplicada = True
                End If
                RsLancamentosSerie.Close()

                RsLancamentosSerie = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & REFLECTION.MethodBase.GetCurrentMethod().Name, "", Nothing)
            ' A failure while listing is treated as no duplicate, so the caller is not blocked.
            Chave_Duplicada = False
        End Try

        Return Chave_Duplicada
    End Function

    ''' <typeparam name="T">Necessário definir conforme formulário que será instanciado (ex: frm_Tabela_Preco_Produto).</typeparam>
    Public Sub ExibirFormularioPesquisa(Of T As {New, Form})(ByVal OpcoesPesquisa As ExibirFormularioPesquisaOpcoes)
        ' T needs a parameterless constructor and must be a Form, so any search form can be built
        ' here. Each call gets a fresh instance that is released once the dialog closes.
        Dim FormularioPesquisa = New T

        FormularioPesquisa.ShowInTaskbar = False
        FormularioPesquisa.MinimizeBox = False
        FormularioPesquisa.WindowState = FormWindowState.Maximized
        FormularioPesquisa.AutoScroll = True
        FormularioPesquisa.KeyPreview = True
        ' Appends the current branch to the caption, e.g. "Produtos" becomes "Produtos [Filial:
        ' 1]".
        FormularioPesquisa.Text = $"{FormularioPesquisa.Text} [Filial: {Codigo_Filial}]"

        ' When the form uses the newer column setup, the module-level Formulario_Pesquisa holds it
        ' for other procedures; otherwise the older column configuration runs now.
        If IsUtilizarNovaConfiguracaoColunasGrid(FormularioPesquisa.Name) Then
            Formulario_Pesquisa = FormularioPesquisa
        Else
            Configura_Colunas_Pesquisa(FormularioPesquisa, False)
        End If

        ' Handlers and toolbar buttons are added before ShowDialog so they exist when the form
        ' first appears.
        ConfigurarExibicaoControlesFormularioPesquisa(FormularioPesquisa, OpcoesPesquisa)
        AlterarTelasConformeRamoAtividade(FormularioPesquisa)

        ' Blocks until the user closes the search form; the instance is disposed only after that.
        FormularioPesquisa.ShowDialog()
        FormularioPesquisa.Dispose()
        FormularioPesquisa.Close()
        FormularioPesquisa = Nothing
    End Sub

    ''' <summary>
    ''' Declared WithEvents so Handles clauses in this module follow whichever button is currently
    ''' assigned. Assigning a new button for the next search form detaches them from the previous
    ''' one.
    ''' </summary>
    Private WithEvents btn_Colunas_Grid As ToolStripButton
    Private Sub ConfigurarExibicaoControlesFormularioPesquisa(FormularioPesquisa As Form, OpcoesPesquisa As ExibirFormularioPesquisaOpcoes)
        For Each CTRL In FormularioPesquisa.Controls
            ' Only direct children of the form are searched, and the type check is exact, so a
            ' subclassed grid or one nested in a container is not wired. Only the first grid named
            ' dgv_Pesquisa is used.
            If CTRL.GetType Is GetType(DataGridView) AndAlso CTRL.Name = "dgv_Pesquisa" Then
                With DirectCast(CTRL, DataGridView)

                    ' Handlers are attached on every call, which suits the fresh form built by
                    ' ExibirFormularioPesquisa; attaching twice to the same grid would run them
                    ' twice.
                    AddHandler .ColumnHeaderMouseClick, AddressOf dgv_Pesquisa_ColumnHeaderMouseClick
                    AddHandler .CellFormatting, AddressOf dgv_Pesquisa_CellFormatting

                    .MultiSelect = OpcoesPesquisa.HabilitarMultiSelecao

                End With

                Exit For
            End If
        Next

        For Each CTRL In FormularioPesquisa.Controls
            If CTRL.GetType Is GetType(Panel) Then
                ' Inside each top-level Panel, only the first BindingNavigator gets buttons. Exit
                ' For leaves just the inner loop, so other panels are still scanned.
                For Each CTRL_PAN In CTRL.Controls
                    If CTRL_PAN.GetType Is GetType(BindingNavigator) Then

                        ' Both column buttons need the caller's option and the global permission
                        ' flag. The per-user button is skipped when the newer column setup is in
                        ' use.
                        If OpcoesPesquisa.ExibirBotaoConfiguracaoColunas AndAlso Variaveis.X_Permitir_Configurar_Colunas Then
                            If Not IsUtilizarNovaConfiguracaoColunasGrid(FormularioPesquisa.Name) Then
                                btn_Colunas_Grid = New ToolStripButton
                                With btn_Colunas_Grid
                                    .Name = "btn_Configura_Coluna_Grid"
                                    .ToolTipText = "Configurar Visualização das Colunas"
                                    .Image = frm_Principal.img_Menus.Images(113)
                                End With
                                CTRL_PAN.Items.Add(btn_Colunas_Grid)
                            End If

                            ' The group button is added only when the user's group code is
                            ' numeric.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                btn_Configura_Coluna_Grid_Grupo = New ToolStripButton
                                With btn_Configura_Coluna_Grid_Grupo
                                    .Name = "btn_Configura_Coluna_Grid_Grupo"
                                    .ToolTipText = "Habilitar Visualização das Colunas - Por Grupo"
                                    .Image = frm_Principal.img_Menus.Images(164)
                                End With
                                CTRL_PAN.Items.Add(btn_Configura_Coluna_Grid_Grupo)
                            End If
                        End If

                        If OpcoesPesquisa.ExibirBotaoFiltroMultiplo Then
                            btn_Adiciona_Filtro = New ToolStripButton
                            With btn_Adiciona_Filtro
                                .Name = "btn_Adiciona_Filtro"
                                .ToolTipText = "Filtro Múltiplo"
                                ' CheckOnClick makes the button toggle its Checked state. It
                                ' starts disabled until other code enables it.
                                .CheckOnClick = True
                                .Image = frm_Principal.img_Menus.Images(132)
                                .Enabled = False
                            End With
                            CTRL_PAN.Items.Add(btn_Adiciona_Filtro)
                        End If

                        If OpcoesPesquisa.ExibirBotaoDefinirFiltroAtualPadraoPesquisa Then
                            btn_Configura_Combo_Filtro = New ToolStripButton
                            With btn_Configura_Combo_Filtro
                                .Name = "btn_Configura_Combo_Filtro"
                                .ToolTipText = "Definir Filtro Atual como Padrão para Pesquisa"
                                .Image = frm_Principal.img_Menus.Images(150)
                            End With
                            CTRL_PAN.Items.Add(btn_Configura_Combo_Filtro)
                        End If

                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    Public Sub ConfigurarLabelToolTipSaldoFlex(codigoVendedor As String, ByRef labelToolTip As Label, ByRef toolTipParaLabel As ToolTip)
        ' Visibility and color depend only on this value: a negative balance shows red, zero or
        ' above shows green, and no value hides the label.
        Dim saldoDisponivel As Decimal? = Nothing

        'Não é necessário configurar o valor da label, que é exibido abaixo da linha do produto.
        'Utilizar o ToolTip para exibir a label

        If saldoDisponivel.HasValue Then
            toolTipParaLabel.SetToolTip(labelToolTip, $"O saldo flex do vendedor é {"R$ " & Format(saldoDisponivel.Value, "Standard")}")
            labelToolTip.ForeColor = IIf(saldoDisponivel.Value < 0, Color.Red, Color.Green)
            labelToolTip.Visible = True
        Else
            labelToolTip.Visible = False
        End If
    End Sub

    Public Sub ExibirMensagemObservacaoEntidade(CodigoEntidade As String)
        ' The numeric check guards the code before it is placed into the SQL text below.
        If IsNumeric(CodigoEntidade) Then
            frm_Principal.st_Status.Text = "Aguarde... Buscando Mensagem de Observação da Entidade."
            Application.DoEvents()

            Dim MensagemObservacao As String = retornarValorConsulta(Of String)($"SELECT DS_OBS FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = {CodigoEntidade}", "", False)
            ' Only a non-empty note is shown; an entity without an observation produces no dialog.
            If Not MensagemObservacao.Equals("") Then
                MsgBox(MensagemObservacao, MsgBoxStyle.Information,
                       My.Application.Info.Title)
            End If
        End If
    End Sub

End Module
