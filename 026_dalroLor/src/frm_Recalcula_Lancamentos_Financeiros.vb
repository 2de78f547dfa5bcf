' Windows form that recalculates customer credit-limit data for receivables, narrowed by an
' optional date range and by company, branch and client codes typed as single numbers or semicolon
' lists. The Executar button follows one of two paths. With XLimiteCreditoAReceber checked, it
' re-marks each receivable title's X_MOVIMENTA_LIMITE_CREDITO flag from the CME of its billing
' note's items. Otherwise, with X_Limite_Credito checked, it deletes TBL_ENTIDADES_LIMITE_CREDITO
' rows and runs five passes that call SP_GERA_LIMITE_CREDITO row by row. Each pass rebuilds its
' filter from the text boxes, so the boxes are the only input the passes share, while the field
' handlers validate codes and open search forms.
Imports System.Text
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.Funcoes
Imports dalroLor.ConexaoBd
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio

Public Class frm_Recalcula_Lancamentos_Financeiros
    ''' <summary>
    ''' Permission recordset for this form and the logged-in user. Load fills it through
    ''' Get_Permissao_Usuario (Get_Permissao_User_OLD fills the same field), and FormClosed closes
    ''' and releases it, so it stays open for the form's whole lifetime.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Opens TbPermissoes on the shared CnBanco connection with the
    ''' SEL_PESQUISA_PERMISSOES_USUARIOS rows for this form's Name and Codigo_Usuario. When the
    ''' current row denies insert, delete and update alike, it marks the caption as read-only. The
    ''' recordset is left open here, and FormClosed closes it.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        ' ********************************************************************************
        ' Rotina para Verificar as Permissoes do Usuario nas Funções do Sistema.
        ' ********************************************************************************
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread; the
            ' passes below use the same pattern before each slow step.
            Application.DoEvents()

            ' Verificando as Permissões ao Formulario.
            Dim Sql As String
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') " & _
                    "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' The permission query is built from Me.Name, so the form's Name must match
                ' DS_NOMEFORM in the view for any row to come back.
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql = ""

                ' Se somente Leitura, inclui no Texto.
                If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And _
                        TbPermissoes!X_ALTERAR = False Then
                    ' Only the current row is read. A user with any one of the three rights keeps
                    ' the normal caption, and running this a second time would append the suffix a
                    ' second time.
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With

        Catch eErro As Exception
            ' Errors go to Trata_Erros with the message and the running method's name. The name is
            ' taken by reflection, so the report stays accurate if the method is renamed.
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Points the menu bar and three buttons at the shared image list on frm_Principal, so the
    ''' icons follow whatever that list holds at those indexes. An index past the end of the list
    ''' throws, and the Catch reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        ' ********************************************************************************
        ' Rotina para configurar as Imagens nos Botões do FOrmulario.
        ' ********************************************************************************
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes TbPermissoes only when its State is 1 (ADO's open state), because closing a recordset
    ''' that is not open raises an error. It then drops the reference and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Recalcula_Lancamentos_Financeiros_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' ********************************************************************************
        ' Antes de Fechar o Formulário. Encerrando a conexão e liberando o mesmo para 
        ' usar em memória.
        ' ********************************************************************************
        Try
            ' Fechando o Arquivo das Permissoes do Usuario Logado.
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Liberando Formulários na Memória.
            Libera_Form(Me)

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level key handler that passes every key press to Enter_Tab together with its event
    ''' args, so Enter can move between fields as Tab does.
    ''' </summary>
    Private Sub frm_Recalcula_Lancamentos_Financeiros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ********************************************************************************
        ' Ao Pressionar enter troca o enter por um TAB.
        ' ********************************************************************************
        Try
            Enter_Tab(Me, e)
        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The setup runs in a fixed order. Permissions come first so TbPermissoes is open before
    ''' anything else, followed by menu tips, button images, saved form settings and the Enter-focus
    ''' wiring from Cria_TxtFoco. All steps share one Try, so an error in one step is reported and
    ''' the remaining steps are skipped.
    ''' </summary>
    Private Sub frm_Recalcula_Lancamentos_Financeiros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ********************************************************************************
        ' Carrega Inicial do Formulário.
        ' ********************************************************************************
        Try
            ' Verificando as Permissões ao Formulario.
            Get_Permissao_Usuario(TbPermissoes, Me)

            ' Dicas de Orientação ao Usuário na Barra de Menu.
            Dicas_BarraMenu(Me, Me.bar_Menu)

            ' Carrega as Imagens
            Carrega_Imagens()

            ' Carregando Configurações do Formulário.
            Carrega_Configuracoes_Formulario(Me)

            ' Configurando o Foco nos Objetos que recebem o Enter.
            Cria_TxtFoco(Me)

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#Region "Rotina para Calcular o Limite de Credito"

    ''' <summary>
    ''' Turns a semicolon-separated list into an OR group on the given column. Each piece is parsed
    ''' as a Long under the invariant culture with NumberStyles.Integer, which accepts surrounding
    ''' spaces and a leading sign; the value is then written back in canonical form. For example,
    ''' Campo 'CD_FILIAL' with ' 3;07 ' gives '(CD_FILIAL = 3 OR CD_FILIAL = 7)'. An empty piece (as
    ''' from a trailing ';'), letters, or a value beyond the Long range throws, and the calling
    ''' method's Catch reports it.
    ''' </summary>
    Private Function Monta_Filtro_Codigos(ByVal Campo As String, ByVal Codigos As String) As String
        ' ********************************************************************************
        ' Monta a condição de pesquisa para uma lista de códigos separados por ponto e vírgula.
        ' ********************************************************************************
        Dim Condicoes As New List(Of String)
        For Each Codigo As String In Codigos.Split(";"c)
            ' Parsing and then reformatting means only a plain integer in invariant form is
            ' written into the condition, whatever spacing or leading zeros were typed.
            Dim Numero As Long = Long.Parse(Codigo, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
            Condicoes.Add(Campo & " = " & Numero.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' The parentheses keep the OR group apart from the AND conditions around it; a single code
        ' still gives a one-term group such as '(CD_EMPRESA = 5)'.
        Return "(" & String.Join(" OR ", Condicoes) & ")"
    End Function

    ''' <summary>
    ''' Asks for confirmation, then runs one of two mutually exclusive paths chosen by
    ''' XLimiteCreditoAReceber. Only the second path has its own Try here. The first relies on
    ''' RecalculaLimiteCreditoAReceber catching its own errors and returning False, which suppresses
    ''' the success message.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' ********************************************************************************
        ' Botão para Recalcular o Saldo do Limite de Credito
        ' ********************************************************************************
        Dim Sql As String

        ' Verificando se o Botão foi realmente clicado.
        If MsgBox("Confirma Operação de Recontabilização?", MsgBoxStyle.Question + _
            MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
            ' Answering No returns before any filter is built or any statement is sent to the
            ' database.
            Exit Sub
        End If

        ' When XLimiteCreditoAReceber is checked, X_Limite_Credito is ignored, and neither the
        ' DELETE nor any stored-procedure pass runs.
        If (XLimiteCreditoAReceber.Checked = True) Then
            If (RecalculaLimiteCreditoAReceber() = True) Then
                MsgBox("Limites de Crédito Recalculados com Sucesso!", _
                       MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                       My.Application.Info.Title)
            End If
        Else
            ' Recalculando o Saldo Limite de Credito das Contas A Receber.
            Try
                ' Montando o Filtro de Pesquisa...
                Sql = "(CD_ID > 0)"

                ' The date condition is added only when the end date parses; the start date is
                ' then expected to parse too. The Validating handlers arrange this by copying one
                ' date into the other. Dates are sent as yyyy-MM-dd text and converted with style
                ' 102, so the machine's date format never reaches the SQL text.
                If IsDate(txt_DtFinal.Text) Then
                    Sql = Sql + _
                          " AND (DT_LANCAMENTO BETWEEN " & _
                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' This filter serves only the DELETE and narrows by entity code alone. The company
                ' and branch boxes are not applied here, though every pass below applies them to
                ' its own rows.
                If Trim(txt_Entidade.Text) <> "" Then
                    Sql = Sql + _
                          " AND " & Monta_Filtro_Codigos("CD_ENTIDADE", Me.txt_Entidade.Text)
                End If

                ' Inicializando o indicador de Recalculo.
                Dim Recalcula_Limite As Boolean = False

                ' Apagando o Conteúdo da Tabela de Lançamento Contabeis para Novos Registros.
                frm_Principal.st_Status.Text = "Limpando Tabela de Lançamento Contabeis."
                Application.DoEvents()

                ' Validando se rodar o Lançamento do Limite de Credito.
                If Me.X_Limite_Credito.Checked = True Then
                    ' Recalcula_Limite is set only here, so the success message appears only when
                    ' the delete-and-recalculate path actually ran.
                    Recalcula_Limite = True
                    ' The DELETE runs before all five passes, using DT_LANCAMENTO and CD_ENTIDADE.
                    ' The passes then select their rows by their own date columns (DT_EMISSAO,
                    ' DT_PAGAMENTO, DT_BAIXA) and by CD_CLIENTE.
                    CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE " & Sql)
                    ' The five passes run in this order. Each catches and reports its own errors,
                    ' so a failure in one does not stop the next, and the success message below
                    ' still appears.
                    Recalcula_Limite_Credito_Contas_Receber()
                    Recalcula_Limite_Credito_Contas_Receber_Notas_Faturamento()
                    Recalcula_Limite_Credito_Contas_Receber_PDV()
                    Recalcula_Limite_Credito_Cheques_Recebidos()
                    Recalcula_Limite_Credito_Contas_Receber_Baixas()
                End If

                ' Fim do Recalculo dos Lançamentos contabeis.
                If Recalcula_Limite = True Then
                    MsgBox("Limites de Crédito Recalculados com Sucesso!", _
                           MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                           My.Application.Info.Title)
                End If

            Catch eErro As Exception
                ' This Catch covers filter building and the DELETE. The code list is parsed before
                ' the DELETE is sent, so a badly typed entity list stops the run before any row is
                ' removed.
                Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                            System.Reflection.MethodBase.GetCurrentMethod.Name, _
                            Me.Name, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reclassifies receivable titles through their billing note. Notes with at least one item
    ''' whose CME has X_MOVIMENTA_LIMITE_CREDITO = 1 get flag 1 on their titles, and notes whose
    ''' matching items only have CME flag 0 get 0. Titles without a billing note never match the
    ''' join in BuscarListaLancamentos and keep their flag. Returns True after the updates, or VB's
    ''' Boolean default, False, when an error was caught and reported.
    ''' </summary>
    Private Function RecalculaLimiteCreditoAReceber() As Boolean
        ' The always-true CD_LANCAMENTO > 0 term lets each optional condition be appended with '
        ' AND '. Every column is qualified because BuscarListaLancamentos joins
        ' TBL_NOTAS_FATURAMENTO, which also has a CD_LANCAMENTO column.
        Dim filtro As String = "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0)"

        Dim ListaLancamentosMovimentaLimite As New List(Of Integer)
        Dim ListaLancamentosNaoMovimentaLimite As New List(Of Integer)

        frm_Principal.st_Status.Text = "Aguarde... Montando Filtros Contas a Receber NF."
        Application.DoEvents()

        Call Loading_Inicia(False)

        Try
            ' As in the other passes, the range applies only when the end date parses; here it is
            ' matched against the title's DT_EMISSAO.
            If IsDate(txt_DtFinal.Text) Then
                filtro = filtro + " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Empresa.Text) <> "" Then
                filtro = filtro + " AND " & _
                      Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA", Me.txt_Empresa.Text)
            End If

            If Trim(txt_Filial.Text) <> "" Then
                filtro = filtro + " AND " & _
                      Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL", Me.txt_Filial.Text)
            End If

            ' Client codes are matched against the titles' CD_CLIENTE, not the CD_ENTIDADE used by
            ' the DELETE in btn_Executar_Click.
            If Trim(txt_Entidade.Text) <> "" Then
                filtro = filtro + " AND " & _
                      Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE", Me.txt_Entidade.Text)
            End If

            frm_Principal.st_Status.Text = "Recalculando Contas a Receber Nota Faturamento."
            Application.DoEvents()

            ' The flag-1 list is built first because the flag-0 query uses it as an exclusion
            ' list. A note with items of both kinds lands only in the flag-1 list, so the two
            ' lists never share a note, and the order of the two updates below does not change the
            ' result.
            ListaLancamentosMovimentaLimite = BuscarListaLancamentosAReceberMovimentaLimite(filtro, True)
            ListaLancamentosNaoMovimentaLimite = BuscarListaLancamentosAReceberNaoMovimentaLimite(filtro, False, ListaLancamentosMovimentaLimite)

            ' Empty lists are skipped, so UpdateCalculaLimiteCredito never builds an IN clause
            ' with nothing inside the parentheses.
            If (ListaLancamentosMovimentaLimite.Count > 0) Then
                UpdateCalculaLimiteCredito(ListaLancamentosMovimentaLimite, True)
            End If

            If (ListaLancamentosNaoMovimentaLimite.Count > 0) Then
                UpdateCalculaLimiteCredito(ListaLancamentosNaoMovimentaLimite, False)
            End If

            Call Loading_Fim(False)

            ListaLancamentosMovimentaLimite.Clear()
            ListaLancamentosNaoMovimentaLimite.Clear()

            Return True

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the billing-note codes from BuscarListaLancamentos that have an item whose CME flag
    ''' equals comando (0 from the caller), excluding every code in listaMovimenta. For example,
    ''' candidates 10 and 11 with listaMovimenta {10} give 'WHERE (... = 10 OR ... = 11)' followed
    ''' by '... &lt;&gt; 10', which leaves 11 if it has such an item. Codes repeat once per matching
    ''' item, because the query has no DISTINCT.
    ''' </summary>
    Private Function BuscarListaLancamentosAReceberNaoMovimentaLimite(filtro As String, comando As Boolean, listaMovimenta As List(Of Integer)) As List(Of Integer)
        Dim repositorio As New RepositorioEmpresarial()

        Dim listaLancamentos As List(Of Integer) = BuscarListaLancamentos(filtro)
        ' With no candidates, an empty list is returned without querying, since the WHERE clause
        ' would otherwise be left with nothing after it.
        If listaLancamentos.Count = 0 Then Return New List(Of Integer)

        Dim condicoesLancamentos As IEnumerable(Of String) = listaLancamentos.Select(
            Function(lancamento As Integer)
                Return $"TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {lancamento}"
            End Function
        )

        Dim condicoesMovimenta As IEnumerable(Of String) = listaMovimenta.Select(
            Function(movimenta As Integer)
                ' Each exclusion term starts with ' And ', so joining them with an empty separator
                ' chains them straight after the closing parenthesis of the OR group.
                Return $" And TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO <> {movimenta}"
            End Function
        )

        Dim sql As New StringBuilder()
        sql.AppendLine($"Select TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO")
        sql.AppendLine($"INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS On TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        sql.AppendLine($"INNER JOIN TBL_CME On TBL_NOTAS_FATURAMENTO_ITENS.CD_CME = TBL_CME.CD_CME And TBL_CME.X_MOVIMENTA_LIMITE_CREDITO = {(If(comando, "1", "0"))}")
        ' The OR group is parenthesised so each appended '<>' exclusion applies to the whole group
        ' rather than only to its last term.
        sql.AppendLine($"WHERE ({String.Join(" OR ", condicoesLancamentos)})")
        ' An empty exclusion list adds nothing, and the query keeps only the OR group.
        If (listaMovimenta.Count > 0) Then
            ' Joining a one-element array returns that element unchanged, so this line writes the
            ' chained exclusions exactly as built above.
            sql.AppendLine($"{String.Join("", {String.Join("", condicoesMovimenta)})}")
        End If

        Return repositorio.BuscarTodosPorQuery(Of Integer)(sql.ToString())
    End Function

    ''' <summary>
    ''' Uses the same candidate list and joins as the flag-0 query, but with no exclusions. Returns
    ''' codes of billing notes having at least one item whose CME has X_MOVIMENTA_LIMITE_CREDITO
    ''' equal to comando (1 from the caller), once per matching item.
    ''' </summary>
    Private Function BuscarListaLancamentosAReceberMovimentaLimite(filtro As String, comando As Boolean) As List(Of Integer)
        Dim repositorio As New RepositorioEmpresarial()

        Dim listaLancamentos As List(Of Integer) = BuscarListaLancamentos(filtro)
        ' Skips the query when no billing note matched the filter, since 'WHERE' would have
        ' nothing after it.
        If listaLancamentos.Count = 0 Then Return New List(Of Integer)

        Dim condicoesLancamentos As IEnumerable(Of String) = listaLancamentos.Select(
            Function(lancamento As Integer)
                Return $"TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {lancamento}"
            End Function
        )

        Dim sql As New StringBuilder()
        sql.AppendLine($"Select TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO")
        sql.AppendLine($"INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS On TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        sql.AppendLine($"INNER JOIN TBL_CME On TBL_NOTAS_FATURAMENTO_ITENS.CD_CME = TBL_CME.CD_CME And TBL_CME.X_MOVIMENTA_LIMITE_CREDITO = {(If(comando, "1", "0"))}")
        ' No parentheses are needed here because the OR list is the entire WHERE clause.
        sql.AppendLine($"WHERE {String.Join(" OR ", condicoesLancamentos)}")

        Return repositorio.BuscarTodosPorQuery(Of Integer)(sql.ToString())
    End Function

    ''' <summary>
    ''' Lists the codes of billing notes that have a receivable title matching filtro, joined
    ''' through CD_NOTA_FATURAMENTO; a note with three matching titles appears three times. Both
    ''' lookup methods call this, so the same query runs twice per recalculation. filtro must be a
    ''' complete condition over qualified column names.
    ''' </summary>
    Private Function BuscarListaLancamentos(filtro As String) As List(Of Integer)
        Dim repositorio As New RepositorioEmpresarial()

        Dim sql As New StringBuilder()
        sql.AppendLine($"Select TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO FROM TBL_NOTAS_FATURAMENTO")
        sql.AppendLine($"INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER On TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO")
        sql.AppendLine($"WHERE {filtro}")

        Return repositorio.BuscarTodosPorQuery(Of Integer)(sql.ToString())
    End Function

    ''' <summary>
    ''' Sets X_MOVIMENTA_LIMITE_CREDITO to 1 or 0 on the receivable titles of the listed billing
    ''' notes. The UPDATE is keyed on CD_NOTA_FATURAMENTO alone, so it reaches every title of those
    ''' notes, including titles outside the date, company, branch or client filter.
    ''' </summary>
    Private Sub UpdateCalculaLimiteCredito(lancamentos As List(Of Integer), comando As Boolean)
        ' The error is left to the caller, which reports it and does not report success.
        Dim repositorio As New RepositorioEmpresarial()

        ' Duplicates from the lookups simply repeat in the list; for example, {10, 10, 12} gives
        ' 'In (10,10,12)', which updates the same rows as (10,12).
        Dim lancamentosIn As String = String.Join(",", lancamentos)

        Dim sql As String = $"UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER Set TBL_FINANCEIRO_TITULOS_ARECEBER.X_MOVIMENTA_LIMITE_CREDITO = {If(comando, "1", "0")} WHERE CD_NOTA_FATURAMENTO In ({lancamentosIn})"

        repositorio.Query(sql)
    End Sub

    ''' <summary>
    ''' Runs SP_GERA_LIMITE_CREDITO once per receivable title that came from a billing note
    ''' (CD_NOTA_FATURAMENTO &gt; 0). It passes the note code rather than the title's CD_LANCAMENTO,
    ''' followed by 1, 0, 0, the user code and the title's client. A note split into several titles
    ''' is therefore passed once for each title.
    ''' </summary>
    Private Sub Recalcula_Limite_Credito_Contas_Receber_Notas_Faturamento()
        ' ********************************************************************************
        ' Rotina para Recalcular o Saldo do Limite de Credito para as Contas a Receber Proveniente da Nota de Faturamento.
        ' ********************************************************************************
        Dim Consulta As New ADODB.Recordset
        Try
            Dim Sql As String

            ' Montando o Filtro de Pesquisa
            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros Contas a Receber NF."
            Application.DoEvents()

            ' Only one table is queried, so CD_NOTA_FATURAMENTO can stay unqualified; the
            ' CD_LANCAMENTO base term lets the optional conditions be appended with ' AND '.
            Sql = "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0) AND (CD_NOTA_FATURAMENTO > 0)"

            If IsDate(txt_DtFinal.Text) Then
                Sql = Sql & _
                      " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Empresa.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA", Me.txt_Empresa.Text)
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL", Me.txt_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE", Me.txt_Entidade.Text)
            End If

            ' Recalculando o Saldo Limite de Credito das Contas A Receber Notas Faturadas.
            frm_Principal.st_Status.Text = "Aguarde... Recalculando Cabecalho Contas a Receber."
            Application.DoEvents()
            Call Loading_Inicia()

            ' Selecionando as Contas a Receber
            With Consulta
                .ActiveConnection = CnBanco
                ' A client-side cursor is used because RecordCount and AbsolutePosition drive the
                ' progress text below. A server-side cursor can report RecordCount as -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & _
                      "WHERE " & Sql
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Sql = ""

                ' Rodando Laço de Repetição para Atualizar as Contas a Receber 
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Recalculando Contas a Receber Nota Faturamento."
                    Application.DoEvents()
                    Do While Not .EOF
                        ' The progress shows in the form caption. AbsolutePosition is 1-based and
                        ' '/' divides as Double, so record 3 of 12 gives 25, shown as 25.00 with
                        ' the culture's decimal separator under the 'Standard' format. The final
                        ' record always shows 100.00.
                        Text = "Contas a Receber Cab. - " & Format((CInt(.AbsolutePosition) / .RecordCount) * 100, "Standard") & "% Concluído"
                        txt_Processados.Text = "Registro: " & CInt(.AbsolutePosition) & " de " & .RecordCount
                        Application.DoEvents()

                        ' Each row is sent as its own Execute on CnBanco, and no transaction is
                        ' opened here. If a later row fails and the loop ends in the Catch, the
                        ' calls already made are not undone by this method.
                        CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & .Fields("CD_NOTA_FATURAMENTO").Value & ", 1, 0, 0, " & Codigo_Usuario & ", " & .Fields("CD_CLIENTE").Value)

                        .MoveNext()
                    Loop
                End If

                frm_Principal.st_Status.Text = "Pronto."

                ' Fechando os conexões utilizadas.
                .Close()
            End With
            ' After Close, the reference is dropped; on the error path, the Catch closes the
            ' recordset through Fechar_Recordset instead.
            Consulta = Nothing
            Call Loading_Fim()

            ' Fim do Recalculo dos Lançamentos contabeis.
        Catch eErro As Exception
            Fechar_Recordset(Consulta)
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same loop over receivable titles that came from the point of sale (CD_PDV &gt; 0).
    ''' Each title's own CD_LANCAMENTO is sent to SP_GERA_LIMITE_CREDITO with 5, 0, 0, the user code
    ''' and the client.
    ''' </summary>
    Private Sub Recalcula_Limite_Credito_Contas_Receber_PDV()
        ' ********************************************************************************
        ' Rotina para Recalcular o Saldo do Limite de Credito para as Contas a Receber Proveniente do PDV.
        ' ********************************************************************************
        Dim Consulta As New ADODB.Recordset
        Try
            Dim Sql As String

            ' Montando o Filtro de Pesquisa
            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros Contas a Receber PDV."
            Application.DoEvents()

            ' The filter repeats the billing-note pass except for the origin test, so the same
            ' date, company, branch and client boxes select the rows.
            Sql = "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0) AND (CD_PDV > 0)"

            If IsDate(txt_DtFinal.Text) Then
                Sql = Sql & " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Empresa.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA", Me.txt_Empresa.Text)
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL", Me.txt_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE", Me.txt_Entidade.Text)
            End If

            ' Recalculando o Saldo Limite de Credito das Contas A Receber Notas Faturadas.
            frm_Principal.st_Status.Text = "Aguarde... Recalculando Cabecalho Contas a Receber PDV."
            Application.DoEvents()
            Call Loading_Inicia()

            ' Selecionando as Contas a Receber
            With Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & _
                      "WHERE " & Sql
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Sql = ""

                ' Rodando Laço de Repetição para Atualizar as Contas a Receber 
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Recalculando Contas a Receber PDV."
                    Application.DoEvents()
                    Do While Not .EOF
                        Text = "Contas a Receber PDV Cab. - " & Format((CInt(.AbsolutePosition) / .RecordCount) * 100, "Standard") & "% Concluído"
                        txt_Processados.Text = "Registro: " & CInt(.AbsolutePosition) & " de " & .RecordCount
                        Application.DoEvents()

                        ' Unlike the billing-note pass, the key sent is the title's CD_LANCAMENTO,
                        ' not its CD_PDV.
                        CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & .Fields("CD_LANCAMENTO").Value & ", 5, 0, 0, " & Codigo_Usuario & ", " & .Fields("CD_CLIENTE").Value)

                        .MoveNext()
                    Loop
                End If
                Application.DoEvents()

                frm_Principal.st_Status.Text = "Pronto."

                ' Fechando os conexões utilizadas.
                .Close()
            End With
            Consulta = Nothing
            Call Loading_Fim()

            ' Fim do Recalculo dos Lançamentos contabeis.
        Catch eErro As Exception
            Fechar_Recordset(Consulta)
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Covers titles with neither a billing-note nor a PDV origin (both columns NULL). It therefore
    ''' shares no rows with the two receivable passes that require one of those columns to be above
    ''' zero. Each title is sent with its CD_LANCAMENTO and 2.
    ''' </summary>
    Private Sub Recalcula_Limite_Credito_Contas_Receber()
        ' ********************************************************************************
        ' Rotina para Recalcular o Saldo do Limite de Credito para as Contas a Receber.
        ' ********************************************************************************
        Dim Consulta As New ADODB.Recordset
        Try
            Dim Sql As String

            ' Montando o Filtro de Pesquisa
            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros Contas a Receber."
            Application.DoEvents()

            ' NULL tests are used for the origin columns, so a title linked to a note or a PDV is
            ' left to the pass that handles that origin.
            Sql = "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO > 0)" & _
                    " AND (CD_NOTA_FATURAMENTO IS NULL)" & _
                    " AND (CD_PDV IS NULL)"

            If IsDate(txt_DtFinal.Text) Then
                Sql = Sql & _
                      " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO BETWEEN " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Empresa.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA", Me.txt_Empresa.Text)
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL", Me.txt_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE", Me.txt_Entidade.Text)
            End If

            ' Recalculando o Saldo Limite de Credito das Contas A Receber.
            frm_Principal.st_Status.Text = "Aguarde... Recalculando Cabecalho Contas a Receber."
            Application.DoEvents()
            Call Loading_Inicia()

            ' Selecionando as Contas a Receber
            With Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " & _
                      "WHERE " & Sql
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Sql = ""

                ' Rodando Laço de Repetição para Atualizar as Contas a Receber 
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Recalculando Contas a Receber Cabeçalho."
                    Application.DoEvents()
                    Do While Not .EOF
                        ' The caption text matches the billing-note pass, so the status bar is
                        ' what tells the two passes apart while they run.
                        Text = "Contas a Receber Cab. - " & Format((CInt(.AbsolutePosition) / .RecordCount) * 100, "Standard") & "% Concluído"
                        txt_Processados.Text = "Registro: " & CInt(.AbsolutePosition) & " de " & .RecordCount
                        Application.DoEvents()

                        CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & .Fields("CD_LANCAMENTO").Value & ", 2, 0, 0, " & Codigo_Usuario & ", " & .Fields("CD_CLIENTE").Value)


                        .MoveNext()
                    Loop
                End If

                frm_Principal.st_Status.Text = "Pronto."

                ' Fechando os conexões utilizadas.
                .Close()
            End With
            Consulta = Nothing
            Call Loading_Fim()

            ' Fim do Recalculo dos Lançamentos contabeis.
        Catch eErro As Exception
            Fechar_Recordset(Consulta)
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Works from the SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS view,
    ''' filtered on DT_PAGAMENTO. It is the only pass that sends the row's CD_ITEM and NR_PARCELA to
    ''' SP_GERA_LIMITE_CREDITO in place of 0, 0, together with 3.
    ''' </summary>
    Private Sub Recalcula_Limite_Credito_Contas_Receber_Baixas()
        ' ********************************************************************************
        ' Rotina para Recalcular o Saldo do Limite de Credito para as Baixas de Contas a Receber.
        ' ********************************************************************************
        Dim Consulta As New ADODB.Recordset
        Try
            Dim Sql As String

            ' Montando o Filtro de Pesquisa
            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros - Baixas Contas a Receber."
            Application.DoEvents()

            ' Every condition is qualified with the view name, including the company, branch and
            ' client lists built below.
            Sql = "(dbo.SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO > 0)"

            If IsDate(txt_DtFinal.Text) Then
                Sql = Sql & " AND (dbo.SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.DT_PAGAMENTO BETWEEN " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Empresa.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_EMPRESA", Me.txt_Empresa.Text)
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_FILIAL", Me.txt_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_CLIENTE", Me.txt_Entidade.Text)
            End If

            ' Recalculando o Saldo Limite de Credito das Contas A Receber.
            frm_Principal.st_Status.Text = "Aguarde... Recalculando Baixas Contas a Receber."
            Application.DoEvents()
            Call Loading_Inicia()

            ' Selecionando as Contas a Receber
            With Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Only the four columns the loop reads are selected from the view.
                Sql = "SELECT CD_LANCAMENTO, CD_CLIENTE, CD_ITEM, NR_PARCELA FROM DBO.SEL_RECALCULA_LIMITE_CREDITO_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & _
                      "WHERE " & Sql
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Sql = ""

                ' Rodando Laço de Repetição para Atualizar as Contas a Receber 
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Recalculando Baixas do Contas a Receber."
                    Application.DoEvents()
                    Do While Not .EOF
                        Text = "Contas a Receber Baixas. - " & Format((CInt(.AbsolutePosition) / .RecordCount) * 100, "Standard") & "% Concluído"
                        txt_Processados.Text = "Registro: " & CInt(.AbsolutePosition) & " de " & .RecordCount
                        Application.DoEvents()

                        ' A single lancamento can appear here once per item and installment, so
                        ' the procedure may be called several times for the same CD_LANCAMENTO
                        ' with different CD_ITEM and NR_PARCELA.
                        CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & .Fields("CD_LANCAMENTO").Value & ", 3, " & .Fields("CD_ITEM").Value & ", " & .Fields("NR_PARCELA").Value & ", " & Codigo_Usuario & ", " & .Fields("CD_CLIENTE").Value)

                        .MoveNext()
                    Loop
                End If

                frm_Principal.st_Status.Text = "Pronto.."

                ' Fechando os conexões utilizadas.
                .Close()
            End With
            Consulta = Nothing
            Call Loading_Fim()

            ' Fim do Recalculo dos Lançamentos contabeis.
        Catch eErro As Exception
            Fechar_Recordset(Consulta)
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the procedure with 4 for each row of SEL_FINANCEIRO_CHEQUES_RECEBIDOS. Rows are
    ''' filtered on DT_BAIXA and by the same company, branch and client lists as the receivable
    ''' passes.
    ''' </summary>
    Private Sub Recalcula_Limite_Credito_Cheques_Recebidos()
        ' ********************************************************************************
        ' Rotina para Recalcular o Saldo do Limite de Credito para os Cheques Recebidos.
        ' ********************************************************************************
        Dim Consulta As New ADODB.Recordset
        Try
            Dim Sql As String

            ' Montando o Filtro de Pesquisa
            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros Contas a Receber."
            Application.DoEvents()

            Sql = "(dbo.SEL_FINANCEIRO_CHEQUES_RECEBIDOS.CD_LANCAMENTO > 0)"

            If IsDate(txt_DtFinal.Text) Then
                Sql = Sql & _
                      " AND (dbo.SEL_FINANCEIRO_CHEQUES_RECEBIDOS.DT_BAIXA BETWEEN " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(txt_Empresa.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.SEL_FINANCEIRO_CHEQUES_RECEBIDOS.CD_EMPRESA", Me.txt_Empresa.Text)
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.SEL_FINANCEIRO_CHEQUES_RECEBIDOS.CD_FILIAL", Me.txt_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Sql = Sql & " AND " & Monta_Filtro_Codigos("dbo.SEL_FINANCEIRO_CHEQUES_RECEBIDOS.CD_CLIENTE", Me.txt_Entidade.Text)
            End If

            ' Recalculando o Saldo Limite de Credito dos Cheques.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cheques Recebidos."
            Application.DoEvents()
            Call Loading_Inicia()

            ' Selecionando os Cheques. 
            With Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS " & _
                      "WHERE " & Sql
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Sql = ""

                ' Rodando Laço de Repetição para Atualizar as Contas a Receber 
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Recalculando Cheques Recebidos"
                    Application.DoEvents()
                    Do While Not .EOF
                        ' The caption reuses the plain receivable pass's 'Contas a Receber Cab.'
                        ' text, so only the status bar shows that cheques are being processed.
                        Text = "Contas a Receber Cab. - " & Format((CInt(.AbsolutePosition) / .RecordCount) * 100, "Standard") & "% Concluído"
                        txt_Processados.Text = "Registro: " & CInt(.AbsolutePosition) & " de " & .RecordCount
                        Application.DoEvents()

                        CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & .Fields("CD_LANCAMENTO").Value & ", 4, 0, 0, " & Codigo_Usuario & ", " & .Fields("CD_CLIENTE").Value)


                        .MoveNext()
                    Loop
                End If

                frm_Principal.st_Status.Text = "Pronto."

                ' Fechando os conexões utilizadas.
                .Close()
            End With
            Consulta = Nothing
            Call Loading_Fim()

            ' Fim do Recalculo dos Lançamentos contabeis.
        Catch eErro As Exception
            Fechar_Recordset(Consulta)
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name)
        End Try
    End Sub

#End Region

#Region "Data Inicial"

    ''' <summary>
    ''' The focus helpers receive 0 as their last argument for the two date boxes and 1 for the
    ''' three code boxes.
    ''' </summary>
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ' ********************************************************************************
        ' Exibe e seleciona o conteúdo, quando em foco.
        ' ********************************************************************************
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        ' ********************************************************************************
        ' Exibe o conteúdo, fora de foco.
        ' ********************************************************************************
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character whose code Numeros returns for it, so
    ''' Numeros decides which keys reach the box.
    ''' </summary>
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' ********************************************************************************
        ' Rotina para validar os caracteres editados no campo.
        ' ********************************************************************************
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-empty start date must pass Format_Data; otherwise e.Cancel keeps focus in the box. A
    ''' valid start date also fills an empty or invalid end date with the same value, giving a
    ''' one-day range. Clearing the start date also clears the end date, which turns off the date
    ''' filter in every pass, because they all test txt_DtFinal.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        ' ********************************************************************************
        ' Rotina para validar a Data Inicial.
        ' ********************************************************************************
        Try
            ' Validando a Data.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Validando a Data Final.
                    If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                ' Inicializando o Campo da Data Inicial aceitando apenas o Enter.
                txt_DtFinal.Text = ""
                ' Passing an empty message clears any error icon left on the box.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Data Final"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ' ********************************************************************************
        ' Exibe e seleciona o conteúdo, quando em foco.
        ' ********************************************************************************
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        ' ********************************************************************************
        ' Exibe o conteúdo, fora de foco.
        ' ********************************************************************************
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    ''' <summary>
    ''' Same key filtering through Numeros as the start date.
    ''' </summary>
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        ' ********************************************************************************
        ' Rotina para validar os caracteres editados no campo.
        ' ********************************************************************************
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Mirrors the start-date rule: a valid end date fills a missing start date, so both are dates
    ''' whenever the end date is one. An empty end date stays empty and turns date filtering off,
    ''' even when the start date still holds a value.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        ' ********************************************************************************
        ' Rotina para validar a Data Final.
        ' ********************************************************************************
        Try
            ' Cancela a validação do campo
            If Trim(txt_DtFinal.Text) <> "" Then
                If Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If Not IsDate(txt_DtInicial.Text) Then
                        txt_DtInicial.Text = txt_DtFinal.Text
                    End If
                End If
            Else
                ' Inicializando o Campo da Data Final aceitando apenas o Enter.
                txt_DtFinal.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Empresa"

    ''' <summary>
    ''' The prompt text and the focus mode go to ComFocus; the company box uses the same mode value
    ''' as the branch and entity boxes.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ' ********************************************************************************
        ' Exibe e seleciona o conteúdo, quando em foco.
        ' ********************************************************************************
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        ' ********************************************************************************
        ' Exibe o conteúdo, fora de foco.
        ' ********************************************************************************
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' ********************************************************************************
        ' Rotina para validar os caracteres editados no campo.
        ' ********************************************************************************
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the company search by calling the button
    ''' handler directly, passing the KeyEventArgs on as plain EventArgs.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        ' ********************************************************************************
        ' Rotina para abrir o form de pesquisa.
        ' ********************************************************************************
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validation is skipped when the box holds txt_DescCampo, the marker used when the search
    ''' button was clicked.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        ' ********************************************************************************
        ' Rotina para validar o Código da Empresa Inicial.
        ' ********************************************************************************
        Try
            ' Verificando se foi clicado no Botão de Pesquisa.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' The lookup runs only when the box holds a single number. A semicolon list is not
            ' numeric, so it just clears the label and the error icon; such a list is checked only
            ' later, when Monta_Filtro_Codigos parses it. An unknown single code cancels
            ' validation and shows the error icon.
            If IsNumeric(txt_Empresa.Text) = True Then
                Dim Sql As String
                Dim Consulta As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                With Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, _
                                      "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label shows the company name, and the code box keeps exactly what
                        ' was typed.
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Fechando a Conexão com o Banco.
                    .Close()
                End With
                Consulta = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's Name before Centra_Pesquisa opens frm_PesqEmpresa with the
    ''' 'frm_Empresa' key. Nothing in this method reads the chosen value back.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        ' ********************************************************************************
        ' Rotina para chamar o Formulário de Pesquisa da Empresa.
        ' ********************************************************************************
        Try
            ' Enviando o nome do formulário para a pesquisa abrir em destaque.
            frm_Nome = Me.Name

            ' Preparando a Pesquisa de Empresa
            ' Chamando o Formulário de Pesquisa.
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' ********************************************************************************
        ' Exibe e seleciona o conteúdo, quando em foco.
        ' ********************************************************************************
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        ' ********************************************************************************
        ' Exibe o conteúdo, fora de foco.
        ' ********************************************************************************
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' ********************************************************************************
        ' Rotina para validar os caracteres editados no campo.
        ' ********************************************************************************
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same search shortcut as the company box, routed to the branch search.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        ' ********************************************************************************
        ' Rotina para abrir o form de pesquisa.
        ' ********************************************************************************
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the company box. A single numeric branch code is checked in
    ''' TBL_EMPRESAS_FILIAIS, and any other text clears the label and the error icon without a
    ''' lookup.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        ' ********************************************************************************
        ' Rotina para validar o Código da Filial.
        ' ********************************************************************************
        Try
            ' Verificando se foi clicado no Botão de Pesquisa.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then
                Dim Sql As String
                Dim Consulta As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                With Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The branch is looked up under the company typed in txt_Empresa when it is a
                    ' single code, and under Codigo_Empresa otherwise.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                          "WHERE CD_FILIAL = " & txt_Filial.Text & _
                          " AND CD_EMPRESA = " & If(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, CStr(Codigo_Empresa))
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, _
                                      "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the branch name is shown; the code box keeps what was typed.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Fechando a Conexão com o Banco.
                    .Close()
                End With
                Consulta = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqFilial with the 'frm_Filial' key after naming this form in frm_Nome, as the
    ''' company search does.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        ' ********************************************************************************
        ' Rotina para chamar o Form de Pesquisa da Filial.
        ' ********************************************************************************
        Try
            ' Enviando o nome do formulário para a pesquisa abrir em destaque.
            frm_Nome = Me.Name

            ' Preparando a Pesquisa de Filiais.
            ' Chamando o Formulário de Pesquisa.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)


        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' ********************************************************************************
        ' Exibe e seleciona o conteúdo, quando em foco.
        ' ********************************************************************************
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        ' ********************************************************************************
        ' Exibe o conteúdo, fora de foco.
        ' ********************************************************************************
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    ''' <summary>
    ''' Unlike the other code boxes, typed keys here go through Letras with False rather than
    ''' Numeros.
    ''' </summary>
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' ********************************************************************************
        ' Rotina para validar os caracteres editados no campo.
        ' ********************************************************************************
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        ' ********************************************************************************
        ' Rotina para abrir o form de pesquisa.
        ' ********************************************************************************
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric text is matched either as CD_ENTIDADE or against the document number after
    ''' DBO.LIMPAR_CNPJ_ALFANUMERICO. A CPF/CNPJ typed without punctuation therefore also finds the
    ''' entity, and when several rows match, the first one is used.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        ' ********************************************************************************
        ' Rotina para validar o Código da Entidade.
        ' ********************************************************************************
        Try
            ' Verificando se foi clicado no Botão de Pesquisa.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) = True Then
                Dim Sql As String
                Dim Consulta As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                With Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE " & _
                          "FROM DBO.SEL_ENTIDADES " & _
                          "WHERE (CD_ENTIDADE = " & txt_Entidade.Text & " OR " & _
                          "DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Entidade.Text & "')"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = ""

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, _
                                      "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Writing CD_ENTIDADE back into the box lets a document number serve as a
                        ' filter, because the passes then receive the entity code rather than the
                        ' document.
                        txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        ' Get_Limite_Credito_Extenso is called with the code just written back,
                        ' and its text is appended after the entity name.
                        lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Fechando a Conexão com o Banco.
                    .Close()
                End With
                Consulta = Nothing
            ElseIf txt_Entidade.Text <> "" Then
                ' Enviando o nome do formulário para a pesquisa abrir em destaque.
                frm_Nome = Me.Name

                ' Preparando a Pesquisa de Entidades.
                ' Chamando o Formulário de Pesquisa.
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                ' Non-numeric text, including a semicolon list, opens the entity search. Anything
                ' still not numeric afterwards is discarded, so no text is left for
                ' Monta_Filtro_Codigos to reject. A numeric result gets the limit text appended to
                ' whatever label the search left.
                If Not IsNumeric(txt_Entidade.Text) Then
                    txt_Entidade.Text = ""
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)
                End If
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search, then appends the credit-limit text for whatever txt_Entidade holds
    ''' once Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        ' ********************************************************************************
        ' Rotina para chamar o Form de Pesquisa da Entidade.
        ' ********************************************************************************
        Try
            ' Enviando o nome do formulário para a pesquisa abrir em destaque.
            frm_Nome = Me.Name

            ' Preparando a Pesquisa de Entidades.
            ' Chamando o Formulário de Pesquisa.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' The text is appended rather than assigned, so the label keeps what the search left
            ' in it and gains the limit text after it.
            lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)

        Catch eErro As Exception
            Trata_Erros(eErro.Message & vbNewLine & "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
