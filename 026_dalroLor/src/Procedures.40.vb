' Routines shared by the main form for launching external screens, building the custom-options
' menu, writing tax-substitution notes onto invoices, shifting weekend due dates and creating
' automatic cost splits for daily cash entries. They read session state from globals and from
' frm_Principal, query the database through the shared ADO connection CnBanco, and send every
' caught exception to Trata_Erros together with the method's name. Adicionar_Menu_Extra fills the
' custom menu and wires each item to Menu_Adicional_Click. The two public note routines are thin
' wrappers over one private worker that receives the key column and table name. Most routines show
' an "Aguarde..." status and call Application.DoEvents so the status bar repaints before slow
' database work begins.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports System.Windows.Forms
Imports System.Math
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.DTO
Imports Mivorio.Empresarial.Bibliotecas.Enumeradores
Imports Mivorio.Empresarial.IntegracaoBigData.ModuloIntegracao

Partial Public Module Procedures

    ''' <summary>
    ''' Copies the current session context onto an External.Conexao object and then calls Conectar,
    ''' passing X_Abrir_Tela through. The context includes the user, period, state, company, branch,
    ''' user codes, both database connections, credentials, server and database names, and shared UI
    ''' controls of the main form. Ds_Nome_Formulario travels only as Tag_Exportacao. Every property
    ''' is assigned before Conectar runs, so a new property the external side depends on must be set
    ''' inside the With block.
    ''' </summary>
    Public Sub Get_Programa_Externo(ByVal Ds_Nome_Formulario As String, Optional ByVal X_Abrir_Tela As Boolean = True)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Janela."
            ' DoEvents lets the status text repaint before the potentially slow setup and
            ' connection.
            Application.DoEvents()

            Dim ObjChamadaPrograma As New External.Conexao
            With ObjChamadaPrograma
                .Ds_Usuario = frm_Principal.st_Usuario.Text
                .Ds_Periodo = frm_Principal.st_Periodo.Text
                .Ds_UF = frm_Principal.st_UF.Text
                .st_Status_Principal = frm_Principal.st_Status
                .Tag_Exportacao = Ds_Nome_Formulario
                .frm_Pai_Principal = frm_Principal
                .CnBanco_Principal = ConexaoBd.CnBanco
                .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                .X_Database_Log_Principal = Variaveis.X_Database_Log
                .Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                .Codigo_Filial_Principal = Variaveis.Codigo_Filial
                .Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
                .ErrorProvider_Principal = frm_Principal.ErrorProvider
                .img_Menus_Principal = frm_Principal.img_Menus
                .sta_Menu_Principal = frm_Principal.sta_Menu
                .Menu_Principal = frm_Principal.menu
                .Menu_Suspenso_Principal = frm_Principal.menu_Suspenso
                .Loading_Principal = frm_Principal.Loading
                .Ds_Endereco_WebService_Principal = Variaveis.Ds_Endereco_WebService
                .Codigo_Empresa_Mivorio_Tributario_Principal = Variaveis.Codigo_Empresa_Mivorio_Tributario
                .User_DB_Principal = ConexaoBd.User_DB
                .Senha_DB_Principal = ConexaoBd.Senha_DB
                .Ds_Database_Name_Principal = ConexaoBd.CnBanco.DefaultDatabase
                .Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
                .X_Permissoes_Usuario_por_Filial_Principal = Variaveis.X_Permissoes_Usuario_por_Filial
                .Cod_Grupo_Usuario_Principal = Variaveis.Cod_Grupo_Usuario
                .Ds_Nome_Certificado_Principal = Variaveis.Ds_Nome_Certificado
            End With
            ' The status returns to "Pronto." only when Conectar returns normally; an exception
            ' skips to Trata_Erros and leaves the waiting text in place.
            ObjChamadaPrograma.Conectar(X_Abrir_Tela)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Click handler for each item that Adicionar_Menu_Extra adds. The clicked item's Name holds
    ''' the DS_NOMEFORM value from TBL_FORMULARIOS. That name goes onto a new, never-shown Form,
    ''' which is passed with an unopened client-side recordset to Verifica_Programa_Adicional.
    ''' </summary>
    Private Sub Menu_Adicional_Click(ByVal sender As Object, e As System.EventArgs)
        Try
            Dim rs_Form As New ADODB.Recordset
            rs_Form.ActiveConnection = CnBanco
            ' CursorLocation 3 is ADO's client-side cursor, the setting this module uses
            ' everywhere so that RecordCount returns a real count.
            rs_Form.CursorLocation = 3
            Dim ObjFormulario As New System.Windows.Forms.Form()
            ' sender is late-bound here, so any sender without a Name member throws at run time
            ' and ends in Trata_Erros.
            ObjFormulario.Name = sender.Name
            Verifica_Programa_Adicional(True, rs_Form, ObjFormulario)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the custom-options dropdown from TBL_FORMULARIOS rows with origin 2 and a non-null
    ''' address. Each row becomes one ToolStripMenuItem, named after DS_NOMEFORM and captioned with
    ''' DS_FORMULARIO, wired to Menu_Adicional_Click. The Finally block closes the recordset on
    ''' every path, including the early exit.
    ''' </summary>
    Public Sub Adicionar_Menu_Extra()
        Dim rs_Adicional As ADODB.Recordset = Nothing
        Try
            frm_Principal.mnu_Opcao_Personalizada.Visible = X_Habilitar_Personalizacao_Menu
            ' The menu's visibility follows the flag before the check, so turning the flag off
            ' hides the menu and skips the query.
            If Not X_Habilitar_Personalizacao_Menu Then Exit Sub

            Dim Desk As New ToolStripMenuItem
            frm_Principal.st_Status.Text = "Aguarde... Verificando Programa Adicional."
            Application.DoEvents()
            rs_Adicional = New ADODB.Recordset
            Dim Ds_Sql As String = ""

            With rs_Adicional
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Ds_Sql = "SELECT DS_FORMULARIO, DS_NOMEFORM FROM DBO.TBL_FORMULARIOS WHERE CD_ORIGEM_FORMULARIO = 2 AND DS_ENDERECO_FORMULARIO IS NOT NULL"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rs_Adicional, Ds_Sql)
                Ds_Sql = String.Empty
                ' Old items are cleared only when the query returns rows, so an empty result
                ' leaves the previous entries in place.
                If .RecordCount > 0 Then

                    Dim lstRemover As New List(Of String)
                    ' Names are gathered first and removed in a second loop, because removing
                    ' inside an index loop would shift the remaining items and skip some. The "add
                    ' new option" entry is never collected, so it survives every rebuild.
                    For inx As Integer = 0 To frm_Principal.mnu_Opcao_Personalizada.DropDownItems.Count - 1
                        If Not frm_Principal.mnu_Opcao_Personalizada.DropDownItems(inx).Name = "mnu_Opcao_Personalizada_Adicionar_Nova_Opcao" Then
                            lstRemover.Add(frm_Principal.mnu_Opcao_Personalizada.DropDownItems(inx).Name)
                        End If
                    Next inx

                    For i As Integer = 0 To lstRemover.Count - 1
                        frm_Principal.mnu_Opcao_Personalizada.DropDownItems.RemoveByKey(lstRemover(i))
                    Next

                    lstRemover = Nothing

                    Do While Not .EOF
                        Desk = New ToolStripMenuItem
                        Desk.Name = .Fields("DS_NOMEFORM").Value
                        Desk.Text = .Fields("DS_FORMULARIO").Value
                        frm_Principal.mnu_Opcao_Personalizada.DropDownItems.Add(Desk)
                        ' The handler is attached to each new item. Items removed on a later
                        ' rebuild are dropped from the menu with their handlers still attached.
                        AddHandler Desk.Click, AddressOf Menu_Adicional_Click
                        .MoveNext()
                    Loop
                End If
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            Fechar_Recordset(rs_Adicional)
        End Try
    End Sub

    ''' <summary>
    ''' Notes the retained ICMS substitution totals on a billing invoice, keyed by CD_LANCAMENTO in
    ''' TBL_NOTAS_FATURAMENTO.
    ''' </summary>
    Public Sub AdicionarObservacaoSubstituicaoTributariaNotasFaturamento(ByVal CodigoLancamento As Int64)

        AdicionarObservacaoSubstituicaoTributariaNotaFiscal(CodigoLancamento, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO")

    End Sub

    ''' <summary>
    ''' Notes the retained ICMS substitution totals on an issued invoice, keyed by CD_NOTA in
    ''' TBL_NOTAS_EMITIDAS.
    ''' </summary>
    Public Sub AdicionarObservacaoSubstituicaoTributariaOutrasNotas(ByVal CodigoLancamento As Int64)

        AdicionarObservacaoSubstituicaoTributariaNotaFiscal(CodigoLancamento, "CD_NOTA", "TBL_NOTAS_EMITIDAS")

    End Sub

    ''' <summary>
    ''' Sums the retained ST base and value over the items table, which is the header table's name
    ''' plus "_ITENS". When both sums are positive, the routine appends a text line with both
    ''' amounts to the header's DS_OBS. Each call appends again, so calling it twice for the same
    ''' invoice writes the line twice.
    ''' </summary>
    Private Sub AdicionarObservacaoSubstituicaoTributariaNotaFiscal(ByVal CodigoLancamento As Int64,
                                                                    ByVal CampoCodigoLancamento As String,
                                                                    ByVal TabelaNotaFiscal As String)

        Dim QuerySt As New StringBuilder

        Dim rs_Temp As New ADODB.Recordset

        QuerySt.Append("SELECT SUM(VL_BASE_ICMS_SUBST_RETIDO) AS VL_BASE_ICMS_SUBST_RETIDO, ")
        QuerySt.Append("       SUM(VL_ICMS_SUBST_RETIDO) AS VL_ICMS_SUBST_RETIDO ")
        QuerySt.Append(String.Format(" FROM {0}_ITENS ", TabelaNotaFiscal))
        ' The key is formatted directly into the SQL text. Because CodigoLancamento is an Int64,
        ' only digits and a possible minus sign can appear there.
        QuerySt.Append(String.Format("WHERE {0} = {1} ", CampoCodigoLancamento, CodigoLancamento))

        Try

            With rs_Temp
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rs_Temp, QuerySt.ToString())

                ' SUM without GROUP BY returns one row even when no items match, with NULL sums,
                ' so RecordCount is 1 in that case. The real decision is the greater-than-zero
                ' test below.
                If .RecordCount > 0 Then

                    Dim VL_BASE_ICMS_SUBST_RETIDO As Double = DoubleValue(.Fields("VL_BASE_ICMS_SUBST_RETIDO"), 0)
                    Dim VL_ICMS_SUBST_RETIDO As Double = DoubleValue(.Fields("VL_ICMS_SUBST_RETIDO"), 0)

                    If VL_BASE_ICMS_SUBST_RETIDO > 0 AndAlso VL_ICMS_SUBST_RETIDO > 0 Then

                        Dim QuerySubstituicaoTributaria As New StringBuilder
                        Dim textoSubstituicaoTributaria As New StringBuilder

                        textoSubstituicaoTributaria.Append("ST - SUBSTITUICAO TRIBUTARIA ")
                        ' Format "Standard" prints two decimals with thousands grouping in the
                        ' current culture. For example, 1234.5 becomes "1.234,50" under pt-BR or
                        ' "1,234.50" under en-US.
                        textoSubstituicaoTributaria.Append(String.Format("Base de Calculo: {0} ", Format(VL_BASE_ICMS_SUBST_RETIDO, "Standard")))
                        textoSubstituicaoTributaria.Append(String.Format("Valor: {0}", Format(VL_ICMS_SUBST_RETIDO, "Standard")))

                        QuerySubstituicaoTributaria.Append(String.Format("UPDATE {0} ", TabelaNotaFiscal))
                        ' CONVERT to VARCHAR(1500) cuts the combined observation at 1500
                        ' characters, so a long existing note can lose the end of the appended ST
                        ' text.
                        QuerySubstituicaoTributaria.Append("    SET DS_OBS = CONVERT(VARCHAR(1500), ( ")
                        QuerySubstituicaoTributaria.Append("            CASE ")
                        ' An empty or NULL DS_OBS receives the text alone. Otherwise a CR LF pair
                        ' is placed before the text, so each note starts on its own line.
                        QuerySubstituicaoTributaria.Append(String.Format("               WHEN (ISNULL(DS_OBS, '') = '') THEN '{0}' ", textoSubstituicaoTributaria.ToString()))
                        QuerySubstituicaoTributaria.Append(String.Format("               ELSE DS_OBS + CHAR(13) + CHAR(10) + '{0}' ", textoSubstituicaoTributaria.ToString()))
                        QuerySubstituicaoTributaria.Append("            END ")
                        QuerySubstituicaoTributaria.Append("        )) ")
                        QuerySubstituicaoTributaria.Append(String.Format(" WHERE {0} = {1}", CampoCodigoLancamento, CodigoLancamento))

                        CnBanco.Execute(QuerySubstituicaoTributaria.ToString())

                    End If
                End If
            End With

        Catch Ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento {2}", Ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name))
        Finally
            With rs_Temp
                ' State 1 is adStateOpen. The recordset is closed only when the query actually
                ' opened it.
                If .State = 1 Then .Close()
                rs_Temp = Nothing
            End With
        End Try

    End Sub

    ''' <summary>
    ''' Moves a due date that falls on a weekend, following the method code. Method 1 moves Saturday
    ''' back one day and Sunday back two, both landing on Friday. Method 2 moves Saturday forward
    ''' two days and Sunday forward one, both landing on Monday. Any other code, a non-numeric
    ''' payment code or an unparseable date leaves Dt_Vencimento unchanged. The result is written
    ''' back through ByRef as a string produced by converting the Date in the current culture.
    ''' </summary>
    Public Sub Calcula_Vencimento_Titulo_Fim_Semana(ByVal Formulario As Form, ByVal Nr_Metodo_Titulo_Vencido_Fim_Semana As String, ByVal Cod_Forma_Pagamento As String, ByRef Dt_Vencimento As String)
        Try

            ' A non-numeric method becomes 0, and a zero method means the date is never adjusted.
            If Not IsNumeric(Nr_Metodo_Titulo_Vencido_Fim_Semana) Then Nr_Metodo_Titulo_Vencido_Fim_Semana = 0
            If Nr_Metodo_Titulo_Vencido_Fim_Semana = 0 Then Exit Sub
            If Not IsNumeric(Cod_Forma_Pagamento) Then Exit Sub
            If Not IsDate(Dt_Vencimento) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Vencimento Fim Semana."
            Application.DoEvents()

            Dim Cultura = New CultureInfo("pt-BR")
            Dim Dias = Cultura.DateTimeFormat
            Dim Nomes As TextInfo = Cultura.TextInfo
            ' The day name comes from the pt-BR culture and is title-cased, such as "sábado" to
            ' "Sábado", so it can match the literals below no matter which culture the machine
            ' uses.
            Dim Dia_Semana As String = Nomes.ToTitleCase(Dias.GetDayName(CDate(Dt_Vencimento).DayOfWeek))
            Dim Dias_Semana As String() = {"Sábado", "Domingo"}

            Select Case Nr_Metodo_Titulo_Vencido_Fim_Semana
                Case "1"
                    '=================================================================
                    ' Método 1 = Se o vencimento cair num final de semana, antecipar
                    '=================================================================
                    If Dia_Semana = Dias_Semana(0) Then Dt_Vencimento = CDate(Dt_Vencimento).AddDays(-1)
                    ' Dia_Semana is computed once from the original date, so the second test
                    ' cannot fire again after the first has already shifted the date.
                    If Dia_Semana = Dias_Semana(1) Then Dt_Vencimento = CDate(Dt_Vencimento).AddDays(-2)

                Case "2"
                    '=================================================================
                    ' Método 2 = Se o vencimento cair num final de semana, postergar
                    '=================================================================
                    If Dia_Semana = Dias_Semana(0) Then Dt_Vencimento = CDate(Dt_Vencimento).AddDays(+2)
                    If Dia_Semana = Dias_Semana(1) Then Dt_Vencimento = CDate(Dt_Vencimento).AddDays(+1)

            End Select
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

    ''' <summary>
    ''' Generates cost-split rows in TBL_CUSTOS_DESDOBRADOS for a daily cash entry whose source is a
    ''' billing invoice, a purchase entry or a PDV sale. The routine reads the financial and branch
    ''' settings, finds the source document of the entry, and loads that document's cost-center
    ''' breakdown from a view chosen by source type. It then inserts one row per breakdown line,
    ''' numbered 1, 2, 3 and so on.
    ''' </summary>
    Public Sub Gera_Desdobramento_Automatico(ByVal Formulario As Form, ByVal CodLancamento As Integer)
        Dim rs_Complementar As ADODB.Recordset = Nothing
        Dim rs_Desdobramento As ADODB.Recordset = Nothing
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Geração das Complementares."
            Application.DoEvents()

            Dim X_Data_Lancamento_Sugerido_Desdobramento_Igual_Lancamento_Origem As Boolean = False
            Dim X_Desdobrar_Custos_Automaticamente_Origem_Movimento_Diario As Boolean = False

            Dim dsConfiguracoesFinanceiras As New DataSet
            dsConfiguracoesFinanceiras = Get_Configuracoes_Financeiras()
            If dsConfiguracoesFinanceiras.Tables.Count > 0 Then
                If dsConfiguracoesFinanceiras.Tables(0).Rows.Count > 0 Then
                    X_Data_Lancamento_Sugerido_Desdobramento_Igual_Lancamento_Origem = CBool(dsConfiguracoesFinanceiras.Tables(0).Rows(0).Item("X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO").ToString())
                    X_Desdobrar_Custos_Automaticamente_Origem_Movimento_Diario = CBool(dsConfiguracoesFinanceiras.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTO_AUTOMATICAMENTE_ORIGEM_LANCAMENTO_DIARIO").ToString())
                End If
            End If

            ' Without the automatic-split setting nothing is generated. A missing settings row
            ' also leaves the flag False.
            If Not X_Desdobrar_Custos_Automaticamente_Origem_Movimento_Diario Then Exit Sub

            Dim Ds_Sql As String = String.Empty

            Dim Seq_Desdobramento As Integer = 1
            Dim Data_Lancamento As String = String.Empty
            Dim Conta_Corrente_Lancamento_Diario As String = String.Empty

            Dim rs_Lancamento_Diario As New ADODB.Recordset
            rs_Lancamento_Diario.ActiveConnection = CnBanco
            rs_Lancamento_Diario.CursorLocation = 3

            Dim TipoNotaFiscal As Int32 = 0
            Dim CodNota As String = String.Empty

            With rs_Lancamento_Diario
                If .State = 1 Then .Close()
                Ds_Sql = "SELECT CD_NOTA_FATURAMENTO, CD_ENTRADA_COMPRA, CD_PDV, DT_LANCAMENTO AS DT_EMISSAO, CD_CONTA_CORRENTE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = " & CodLancamento
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, rs_Lancamento_Diario, Ds_Sql)
                Ds_Sql = String.Empty
                If .RecordCount > 0 Then
                    Data_Lancamento = .Fields("DT_EMISSAO").Value
                    Conta_Corrente_Lancamento_Diario = .Fields("CD_CONTA_CORRENTE").Value

                    ' The first non-null source wins: billing invoice (type 0), then purchase
                    ' entry (type 1), then PDV (type 2). When none is set, or the entry is not
                    ' found, CodNota stays empty and the IsNumeric test below ends the routine.
                    If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                        CodNota = .Fields("CD_NOTA_FATURAMENTO").Value
                        TipoNotaFiscal = 0
                    ElseIf Not IsDBNull(.Fields("CD_ENTRADA_COMPRA").Value) Then
                        CodNota = .Fields("CD_ENTRADA_COMPRA").Value
                        TipoNotaFiscal = 1
                    ElseIf Not IsDBNull(.Fields("CD_PDV").Value) Then
                        CodNota = .Fields("CD_PDV").Value
                        TipoNotaFiscal = 2
                    End If
                Else
                    CodNota = String.Empty
                End If
                rs_Lancamento_Diario.Close()
            End With
            rs_Lancamento_Diario = Nothing
            If Not IsNumeric(CodNota) Then Exit Sub

            Dim CodigoRegimeTributario As Integer
            Dim dsConfiguracaoFilial As New DataSet
            dsConfiguracaoFilial = Get_Configuracoes_Filial()
            If dsConfiguracaoFilial.Tables.Count > 0 Then
                If dsConfiguracaoFilial.Tables(0).Rows.Count > 0 Then
                    ' NR_REGIME_APURACAO_CUSTOS controls whether the extra date, account and
                    ' installment fields are filled on each inserted row.
                    CodigoRegimeTributario = CInt(dsConfiguracaoFilial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString())
                End If
            End If

            rs_Complementar = New ADODB.Recordset
            With rs_Complementar
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            rs_Desdobramento = New ADODB.Recordset
            With rs_Desdobramento
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            With rs_Complementar
                Select Case TipoNotaFiscal
                    Case 0
                        Ds_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_DESDOBRAMENTO_CUSTO_REGIME_CAIXA WHERE CD_LANCAMENTO = " & CodNota
                    Case 1
                        Ds_Sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_DESDOBRAMENTO_CUSTO_REGIME_CAIXA WHERE CD_ENTRADA = " & CodNota
                    Case 2
                        Ds_Sql = "SELECT * FROM DBO.SEL_PDV_DESDOBRAMENTO_CUSTO_REGIME_CAIXA WHERE CD_LANCAMENTO = " & CodNota
                End Select
                ' Ds_Sql is always set here, because CodNota is numeric only when one of the three
                ' source branches also set TipoNotaFiscal.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, rs_Complementar, Ds_Sql)
                Ds_Sql = String.Empty

                ' Codigo_Pesquisado is shared module state and is reset before the insert loop
                ' begins.
                Codigo_Pesquisado = 0

                ' Only the first row's cost center is checked, so a breakdown whose first line has
                ' no cost center produces no rows at all.
                If .RecordCount > 0 AndAlso Not IsDBNull(rs_Complementar.Fields("CD_CENTRO_CUSTO").Value) Then

                    Do While Not .EOF

                        With rs_Desdobramento
                            If .State = 1 Then .Close()
                            Ds_Sql = "SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = 0)"
                            ' The CD_LANCAMENTO = 0 filter opens the table with nothing to edit,
                            ' just as a target for AddNew. Lock type 2 is pessimistic locking, and
                            ' the recordset is reopened for every inserted row.
                            .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, 2, -1)
                            Ds_Sql = String.Empty
                            .AddNew()
                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_EMPRESA").Value = Codigo_Empresa
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("CD_LANCAMENTO").Value = CodLancamento
                            ' The setting chooses the posting date: the daily entry's own date, or
                            ' the server date captured at login.
                            If Not X_Data_Lancamento_Sugerido_Desdobramento_Igual_Lancamento_Origem Then
                                .Fields("DT_LANCAMENTO").Value = Dt_Servidor_Login
                            Else
                                .Fields("DT_LANCAMENTO").Value = Data_Lancamento
                            End If
                            ' Competence is the month and year of the entry date, such as
                            ' "03/2024" for any day in March 2024.
                            .Fields("DT_COMPETENCIA").Value = Format(CDate(Data_Lancamento), "MM/yyyy")
                            .Fields("CD_ITEM").Value = Seq_Desdobramento
                            .Fields("CD_ORIGEM").Value = 5
                            .Fields("CD_CENTRO_CUSTO").Value = rs_Complementar.Fields("CD_CENTRO_CUSTO").Value
                            .Fields("DS_NOME_FORMULARIO").Value = "frm_Financeiro_Lancamentos_Diarios"
                            .Fields("VL_CUSTO").Value = rs_Complementar.Fields("VL_TOTAL_ITEM").Value
                            .Fields("NR_PERCENTUAL").Value = rs_Complementar.Fields("PR_DESDOBRADO").Value

                            If IsNumeric(rs_Complementar.Fields("CD_CONTA_GERENCIAL").Value) Then
                                .Fields("CD_CONTA_GERENCIAL").Value = rs_Complementar.Fields("CD_CONTA_GERENCIAL").Value
                            Else
                                .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                            End If

                            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                            ' Under regime 2 each split also behaves as a single installment of
                            ' one, due on the entry date and tied to the entry's bank account.
                            If CodigoRegimeTributario = 2 Then
                                .Fields("DT_EMISSAO").Value = Data_Lancamento
                                .Fields("DT_VENCIMENTO").Value = Data_Lancamento
                                .Fields("CD_CONTA_CORRENTE").Value = Conta_Corrente_Lancamento_Diario
                                .Fields("NR_PARCELAS").Value = 1
                                .Fields("NR_PARCELA").Value = 1
                                .Fields("CD_ITEM_PARCELA").Value = 1
                            End If
                            .Update()
                        End With

                        Seq_Desdobramento = Seq_Desdobramento + 1
                        .MoveNext()
                    Loop
                End If
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' If an error struck between AddNew and Update, the pending new row is cancelled
            ' before the recordset is closed, so no half-filled record is left in edit mode.
            If rs_Desdobramento IsNot Nothing AndAlso rs_Desdobramento.State = 1 AndAlso rs_Desdobramento.EditMode <> ADODB.EditModeEnum.adEditNone Then rs_Desdobramento.CancelUpdate()
            Fechar_Recordset(rs_Desdobramento)
            Fechar_Recordset(rs_Complementar)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a query over a billing invoice's items joined to TBL_CME, keeping only items whose
    ''' CME has X_GERA_C197_AUTOMATICO = 1. Groups are formed by rate, fiscal operation, material
    ''' and tax situation. When X_SITTRIBUTARIA is 1, each group reports the ST ICMS sums and ST
    ''' rate; otherwise it reports the regular ICMS sums and rate. Column aliases keep the _SUBST
    ''' names in both cases, together with the group's item total.
    ''' </summary>
    Private Function RetornaSqlValoresComplementares(ByVal codigoLancamento As Int32) As String
        Dim querySt As New StringBuilder

        querySt.AppendLine("SELECT iif(X_SITTRIBUTARIA = 1, SUM(VL_ICMS_SUBST), SUM(VL_ICMS)) AS VL_ICMS_SUBST,")
        querySt.AppendLine("       iif(X_SITTRIBUTARIA = 1, SUM(VL_BASE_ICMS_SUBST), SUM(VL_BASE_ICMS)) AS VL_BASE_ICMS_SUBST,")
        querySt.AppendLine("       iif(X_SITTRIBUTARIA = 1, AL_ICMS_SUBST, AL_ICMS) AS AL_ICMS_SUBST,")
        querySt.AppendLine("       X_GERA_C197_AUTOMATICO AS X_GERA_C197_AUTOMATICO,")
        querySt.AppendLine("       CD_OPERACAO_FISCAL AS CD_OPERACAO_FISCAL,")
        querySt.AppendLine("       CD_MATERIAL,")
        querySt.AppendLine("       SUM(TBL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL) AS VALORTOTAL")
        querySt.AppendLine("FROM [dbo].[TBL_NOTAS_FATURAMENTO_ITENS]")
        querySt.AppendLine("INNER JOIN [dbo].[TBL_CME] ON TBL_NOTAS_FATURAMENTO_ITENS.CD_CME = TBL_CME.CD_CME")
        querySt.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", codigoLancamento))
        querySt.AppendLine("  AND X_GERA_C197_AUTOMATICO = 1")
        querySt.AppendLine("GROUP BY AL_ICMS_SUBST,")
        querySt.AppendLine("         X_GERA_C197_AUTOMATICO,")
        querySt.AppendLine("         CD_OPERACAO_FISCAL,")
        querySt.AppendLine("         CD_MATERIAL ,")
        querySt.AppendLine("         X_SITTRIBUTARIA ,")
        querySt.AppendLine("         AL_ICMS")

        Return querySt.ToString()
    End Function

End Module
