' Runs the budgeted-costs screen. Custos_Orcados turns the date range, company, branch,
' cost-center and code boxes into two SQL filters. It then replaces the current user's rows in
' TMP_CUSTOS_ORCADO with rows from SEL_CUSTOS_ORCADOS, adding a summed distributed cost. Other
' handlers check the collaborator code against employee entities and open lookup dialogs for
' collaborators, management accounts and budgeted costs. The lookups share frm_Nome and
' Codigo_Pesquisado, which are set before a dialog opens and read after it closes.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports System.ComponentModel
Partial Public Class frm_Custos_Orcados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits the text on ";", converts each part with CLng and joins the parts again, so only
    ''' integers reach the SQL text. For example, "3; 07" becomes "3;7". A non-numeric part, or the
    ''' empty part left by a trailing ";", makes CLng throw.
    ''' </summary>
    Private Shared Function CodigosNumericos(ByVal texto As String) As String
        Return Join(Array.ConvertAll(Split(texto, ";"), Function(parte As String) CStr(CLng(parte))), ";")
    End Function

    ''' <summary>
    ''' Builds sSql for the budget view and sSqlCusto for TBL_CUSTOS_DESDOBRADOS, then deletes and
    ''' refills the user's temp rows. Company and cost center filter both queries, while branch and
    ''' code filter only the view.
    ''' </summary>
    Private Sub Custos_Orcados()

        Try

            Dim sSql As String = string.Empty
            Dim sSqlCusto As String = String.Empty
            Dim rs As New ADODB.Recordset
            Dim Existe As String = String.Empty

            ' Starts with an always-present condition so that each later clause can simply be
            ' added with " AND ".
            sSql = "(CD_ID > 0)"
            ' Together with the next line, this keeps only budgets whose start and end dates both
            ' fall inside the typed range. If a box does not hold a valid date, CDate throws and
            ' the error goes to the Catch block.
            sSql = sSql + " AND " & "(DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"
            sSql = sSql + " AND " & "(DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"

            ' Distributed costs are filtered by posting date alone, over the same range.
            sSqlCusto = sSqlCusto + "(DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFim.Text), "yyyy-MM-dd") & "', 102))"

            If Trim(txt_Empresa.Text) <> "" Then
                ' With "1;2" in the box, this adds " AND (CD_EMPRESA = 1 OR CD_EMPRESA = 2)". The
                ' parentheses keep the OR list from mixing with the other AND clauses.
                sSql = sSql + " AND (" & ("CD_EMPRESA = " + Replace(CodigosNumericos(txt_Empresa.Text), ";", " OR CD_EMPRESA = ") + ")")
                sSqlCusto = sSqlCusto + " AND (" & ("CD_EMPRESA = " + Replace(CodigosNumericos(txt_Empresa.Text), ";", " OR CD_EMPRESA = ") + ")")
            End If

            If Trim(txt_Filial.Text) <> "" Then
                ' The branch list works the same way but filters only the view, because sSqlCusto
                ' gets no branch clause.
                sSql = sSql + " AND (" & ("CD_FILIAL = " + Replace(CodigosNumericos(txt_Filial.Text), ";", " OR CD_FILIAL = ") + ")")
            End If

            If Trim(txt_Centro_Custo.Text) <> "" Then
                ' Only a single cost center is allowed here, converted with CLng, unlike the
                ' ";"-separated lists above.
                sSql = sSql + " AND (CD_CENTRO_CUSTO = " & CLng(txt_Centro_Custo.Text) & ")"
                sSqlCusto = sSqlCusto + " AND (CD_CENTRO_CUSTO = " & CLng(txt_Centro_Custo.Text) & ")"
            End If

            If Trim(txt_Codigo.Text) <> "" Then
                ' A specific budget code narrows the view only.
                sSql = sSql + " AND CD_ID = " & CLng(txt_Codigo.Text)
            End If

            'Apago da tela.
            ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TMP_CUSTOS_ORCADO WHERE CD_USUARIO = " & Codigo_Usuario)
            ' Sum_Campo_Tabela is called once, so every inserted row gets the same total as a
            ' literal. CStr follows the current culture, so a comma decimal separator is replaced
            ' by a dot for SQL; for example, 1234,5 becomes 1234.5. Deleting first keeps repeated
            ' runs from doubling the user's rows.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CUSTOS_ORCADO (CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO,     CD_USUARIO,         DT_INICIO, DT_FIM, VL_ORCADO, DS_CENTRO_CUSTO, VL_CUSTO_DESDOBRADO) SELECT                             CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, " & Codigo_Usuario & ", DT_INICIO, DT_FIM, VL_ORCADO, DS_CENTRO_CUSTO, " + Replace(CStr(CDbl(Sum_Campo_Tabela("VL_CUSTO", "TBL_CUSTOS_DESDOBRADOS", sSqlCusto))), ",", ".") + " FROM dbo.SEL_CUSTOS_ORCADOS WHERE " + sSql)
        Catch ex As Exception
            ' A bad date, a non-numeric code or a database failure all end here. If the insert
            ' fails after the delete has run, the user's rows stay removed.
            Trata_Erros(ex.Message + vbNewLine & _
            "Natureza do Evento: " & _
            System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The lookup is skipped when the text equals txt_DescCampo. Otherwise focus stays in the box
    ''' whenever validarFuncionario returns False.
    ''' </summary>
    Private Sub txt_Colaborador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Colaborador.Validating
        Try
            If Not txt_Colaborador.Text.Equals(txt_DescCampo) Then
                e.Cancel = Not validarFuncionario()
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Text that is not numeric, including blank text, is cleared and accepted. A numeric code is
    ''' looked up among entities with X_FUNCIONARIO = 1. When a row is found, the box is rewritten
    ''' with the stored code and the label with its name. When none is found and the box is enabled,
    ''' both are cleared, focus returns to the box and False is returned.
    ''' </summary>
    Private Function validarFuncionario()
        Try
            If IsNumeric(txt_Colaborador.Text) Then
                Dim rs As New ADODB.Recordset
                Dim sSql = New StringBuilder
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                ' Lets the status-bar text repaint before the query blocks the UI thread.
                Application.DoEvents()
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql.Append("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES ")
                    ' The box text is placed straight into the SQL, so the IsNumeric check above
                    ' is what keeps the value numeric.
                    sSql.Append($"WHERE (CD_ENTIDADE = {txt_Colaborador.Text}) AND (X_FUNCIONARIO = 1) ")

                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, rs, sSql.ToString())
                    sSql.Clear()

                    If .RecordCount > 0 Then
                        ' Rewriting the box with the stored value turns an entry such as "007"
                        ' into the code as the database returns it.
                        txt_Colaborador.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Colaborador.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", ErrorIconAlignment.MiddleLeft)
                        .Close()
                        frm_Principal.st_Status.Text = "Pronto."
                        Return True
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "Nenhum Colaborador Localizado!", ErrorIconAlignment.MiddleLeft)
                        If txt_Colaborador.Enabled = True Then
                            txt_Colaborador.Text = String.Empty
                            lbl_Colaborador.Text = String.Empty
                            txt_Colaborador.Focus()
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Return False
                        End If
                    End If
                    ' Reached only when no row matched and the box is disabled. The error icon
                    ' stays set, and the function ends without an explicit return value.
                    .Close()
                End With
                rs = Nothing
            Else
                txt_Colaborador.Text = String.Empty
                lbl_Colaborador.Text = String.Empty
                Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, "", ErrorIconAlignment.MiddleLeft)
                Return True
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf} Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Function

    Private Sub btnColaborador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColaborador.Click
        Try
            ' Records this form's name in frm_Nome before opening the shared entity search, titled
            ' for employees, through Centra_Pesquisa.
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Funcionários"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Custos_Orcados", False, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    Private Sub lkbColaborador_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbColaborador.Click
        Try
            ' Passes the caller name, the current code when it is numeric, and the current error
            ' text to the employee form, which is then shown modally.
            dalroLor.frm_Nome = "CHAMOU_CADASTRO"
            dalroLor.frm_Chamou = Me.Name
            If IsNumeric(txt_Colaborador.Text) Then
                dalroLor.Codigo_Pesquisado = CLng(txt_Colaborador.Text)
            End If
            dalroLor.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Colaborador))
            Call CentraMDIFilho_Modal(frm_Funcionario)
            ' After the modal form closes, a box holding txt_DescCampo gets back the error text
            ' saved before the form opened.
            If txt_Colaborador.Text = dalroLor.txt_DescCampo Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Colaborador, dalroLor.txt_Provider, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Colaborador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Colaborador.GotFocus
        ComFocus(Me, txt_Colaborador, "Código do Colaborador.", 1)
    End Sub

    Private Sub txt_Colaborador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Colaborador.LostFocus
        SemFocus(Me, txt_Colaborador, 1)
    End Sub

    Private Sub txt_Colaborador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Colaborador.KeyDown
        Try
            ' Pressing the configured search key acts like clicking the lookup button.
            If e.KeyCode = dalroLor.Cd_Campo_Pesq Then
                btnColaborador_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message} {vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    Private Sub btnContaGerencial_Click(sender As Object, e As EventArgs) Handles btnContaGerencial.Click
        Try

            frm_Nome = Name
            ' Setting the code to zero first means that a value above zero after the dialog closes
            ' can only come from a selection made in it.
            Codigo_Pesquisado = 0
            ''->Parametro para chamada da pesquisa.
            Dim parametro As New ParametrosPesquisa
            parametro.tituloFormulario = "Pesquisa de conta Gerencial"
            parametro.AdicionarColunaGrid("Código Conta Gerencial", "CD_CONTA_GERENCIAL", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametro.AdicionarColunaGrid("Descrição", "DS_CONTA_GERENCIAL", False, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametro.tabelaPesquisa = "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL"
            ' The list is limited to accounts of the current Codigo_Empresa.
            parametro.sqlPesquisa = $"SELECT CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL FROM TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_EMPRESA = {Codigo_Empresa}"

            Dim formPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametro, 0)
            formPesquisaPadraoPraticagem.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                ' Fills the account box and label from the chosen code through the shared lookup
                ' helper.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", lblContaGerencial, txtContaGerencial, "DS_CONTA_GERENCIAL", "CD_CONTA_GERENCIAL", "", True, False)
            End If

        Catch ex As Exception
            ' Exibe mnsagem padrão para tratamento de erros de acesso a Base de Dados.
            Trata_Erros(ex.Message & vbNewLine & _
            "Natureza do Evento: " & _
            System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub txtContaGerencial_Validating(sender As Object, e As CancelEventArgs) Handles txtContaGerencial.Validating
        ' Clearing the box also clears the description and removes any error icon, so an empty
        ' account is allowed.
        If txtContaGerencial.Text = "" Then
            lblContaGerencial.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
        Else
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtContaGerencial.Text, "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", lblContaGerencial, txtContaGerencial, "DS_CONTA_GERENCIAL", "CD_CONTA_GERENCIAL", "", True, False)
        End If
    End Sub

    Private Sub txtContaGerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        ' Each typed character goes through Numeros by its character code and is replaced by the
        ' code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaGerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaGerencial.KeyDown
        Try
            ' The search key opens the account lookup, just as the button does.
            If e.KeyCode = dalroLor.Cd_Campo_Pesq Then
                btnContaGerencial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & _
            "Natureza do Evento " & _
            System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same reset-then-show pattern as the account lookup, listing every row of
    ''' SEL_CUSTOS_ORCADOS. This method does not read the selection itself.
    ''' </summary>
    Private Sub ChamarFormularioPesquisa()
        '1-
        Codigo_Pesquisado = 0
        '2-
        Dim parametro As New ParametrosPesquisa
        parametro.tituloFormulario = "Pesquisa Custo Orçado"
        parametro.AdicionarColunaGrid("Cód.", "CD_ID", False, 80, True, False, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Filial", "DS_FILIAL", False, 300, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Centro Custo", "CD_CENTRO_CUSTO", False, 100, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Descr. Centro Custos", "DS_CENTRO_CUSTO", True, 200, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Conta Gerencial", "CD_CONTA_GERENCIAL", False, 80, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Descr. Conta Gerencial", "DS_CONTA_GERENCIAL", True, 250, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Data Início", "DT_INICIO", False, 80, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Data Fim", "DT_FIM", False, 80, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Valor Orçado", "VL_ORCADO", False, 80, True, True, DataGridViewContentAlignment.NotSet)
        parametro.tabelaPesquisa = "SEL_CUSTOS_ORCADOS"
        parametro.sqlPesquisa = "SELECT * FROM DBO.SEL_CUSTOS_ORCADOS"
        Dim formPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametro, 0)
        formPesquisaPadraoPraticagem.ShowDialog()
    End Sub

End Class
