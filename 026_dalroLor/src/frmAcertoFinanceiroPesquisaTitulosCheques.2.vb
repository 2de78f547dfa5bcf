' Backs a search window for receivable titles or cheques that feeds the financial settlement
' process. Button clicks, shortcut keys and keystrokes are each handed to a form-level routine
' such as PesquisarDados, Adicionar, LimparDadosPesquisa or one of the Pesquisar* lookups. Code
' fields (carteira, convênio, company convênio, operação) are checked against the database in
' their Validating handlers through ADODB recordsets on the shared connection CnBanco, and the
' matching description is shown in a label. Date fields are checked in pairs: validating a start
' date can fill in or recheck its end date, so the order in which focus leaves them matters.
' Errors are shown on the main form's ErrorProvider, and exceptions are passed to Trata_Erros with
' the handler's name.
Partial Public Class frmAcertoFinanceiroPesquisaTitulosCheques
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tells callers whether the window is in receivable-titles mode rather than cheque mode.
    ''' </summary>
    Public ReadOnly Property PesquisarTitulos As Boolean
        Get
            ' True only when the current movement type equals TitulosReceber; any other value,
            ' cheques included, gives False.
            Return tipoMovimentacao = TipoMovimentacao.TitulosReceber
        End Get
    End Property

    Private Sub frmAcertoFinanceiroPesquisaTitulosChequesReceber_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Hands the closed form to Libera_Form so the shared helper can do its own release work
        ' for this instance.
        Call Libera_Form(Me)
    End Sub

    Private Sub frmAcertoFinanceiroPesquisaTitulosChequesReceber_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' All initial setup runs in CarregarFormulario, once, when the form first loads.
        Call CarregarFormulario()
    End Sub

    Private Sub frmAcertoFinanceiroPesquisaTitulosChequesReceber_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Passes both the key code and the Shift state, so ExecutarAcaoTeclaAtalho can tell a
        ' plain shortcut from its Shift variant.
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmAcertoFinanceiroPesquisaTitulosChequesReceber_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Every character typed on the form goes through Enter_Tab, the shared keystroke handler.
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Call Informacao()
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As System.EventArgs) Handles btn_Limpar.Click
        Call LimparDadosPesquisa()
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As System.EventArgs) Handles btn_Nenhum.Click
        Call ControlarMarcacaoRegistros(False)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Call PesquisarDados()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btn_Adicionar_Click(sender As Object, e As System.EventArgs) Handles btn_Adicionar.Click
        Call Adicionar()
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As System.EventArgs) Handles btn_Todos.Click
        Call ControlarMarcacaoRegistros(True)
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click
        ' Each lookup button and its text box's search key call the same Pesquisar* routine, so
        ' the two entry points behave alike.
        Call PesquisarCarteira()
    End Sub

    Private Sub btn_Convenio_Click(sender As Object, e As System.EventArgs) Handles btn_Convenio.Click
        Call PesquisarConvenio()
    End Sub

    Private Sub btn_Convenio_Empresa_Click(sender As Object, e As System.EventArgs) Handles btn_Convenio_Empresa.Click
        Call PesquisarConvenioEmpresa()
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As System.EventArgs) Handles btn_Entidade.Click
        Call PesquisarEntidade()
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As System.EventArgs) Handles btn_Filial.Click
        Call PesquisarFilial()
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Call PesquisarFormaPagamento()
    End Sub

    Private Sub btn_Grupo_Click(sender As Object, e As System.EventArgs) Handles btn_Grupo.Click
        Call PesquisarGrupo()
    End Sub

    Private Sub btnVendedor_Click(sender As Object, e As System.EventArgs) Handles btnVendedor.Click
        Call PesquisarVendedor()
    End Sub

    Private Sub btnVendedorPrincipal_Click(sender As Object, e As System.EventArgs) Handles btnVendedorPrincipal.Click
        Call PesquisarVendedorPrincipal()
    End Sub

    Private Sub btnOperacao_Click(sender As Object, e As System.EventArgs) Handles btnOperacao.Click
        ' The movement argument is 0 when tipoMovimentacao is 0 and -1 for any other value, so a
        ' type of 1 is sent as -1; the same rule is used in each operation check on this form.
        Call frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, If(tipoMovimentacao = 0, tipoMovimentacao, -1), "")

        ' SelecionouRegistroPesquisa and Codigo_Pesquisado are read right after the search call
        ' returns, so they must still hold the result of that search.
        If SelecionouRegistroPesquisa Then
            txtOperacao.Text = Codigo_Pesquisado
            ' Rechecks the chosen code at once, so lblOperacao is updated without waiting for the
            ' text box to validate.
            Call AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, If(tipoMovimentacao = 0, tipoMovimentacao, -1), True)
        End If

        ' Focus moves on with a simulated Tab whether or not a record was chosen.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtOperacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtOperacao.KeyDown
        ' F5 is hard-coded here, while the other code fields test Cd_Campo_Pesq; both routes end
        ' in the same button handler.
        If e.KeyCode = System.Windows.Forms.Keys.F5 Then
            Call btnOperacao.PerformClick()
        End If
    End Sub

    Private Sub txtOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOperacao.Validating
        ' Runs the same operation check as the search button, with the same 0 / -1 movement
        ' argument, whenever the field loses focus through validation.
        Call AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, If(tipoMovimentacao = 0, tipoMovimentacao, -1), True)
    End Sub

    Private Sub cmb_Situacao_Filtro_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Call SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Shows the field's hint through ComFocus; the carteira field passes 1 as its last
        ' argument where the other fields pass 0.
        Call ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        ' Opens the carteira search only when the pressed key equals Cd_Campo_Pesq.
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarCarteira()
        End If
    End Sub

    ''' <summary>
    ''' This handler also covers txtOperacao, so both fields filter keystrokes the same way.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress, txtOperacao.KeyPress
        ' The typed character is replaced by whatever Numeros returns for its character code; the
        ' field then receives that character instead.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        ' Each LostFocus handler below makes the same SemFocus call for its own control, with 1 as
        ' the last argument.
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Convenio_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio.LostFocus
        Call SemFocus(Me, Me.txt_Convenio, 1)
    End Sub

    Private Sub txt_Convenio_Empresao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio_Empresa.LostFocus
        Call SemFocus(Me, Me.txt_Convenio_Empresa, 1)
    End Sub

    Private Sub txt_DtBase_Juros_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBase_Juros.LostFocus
        Call SemFocus(Me, Me.txt_DtBase_Juros, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call SemFocus(Me, Me.txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call SemFocus(Me, Me.txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, Me.txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, Me.txt_DtInicial, 1)
    End Sub

    Private Sub txtDtLancamentoFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txtDtLancamentoFinal.LostFocus
        Call SemFocus(Me, Me.txtDtLancamentoFinal, 1)
    End Sub

    Private Sub txtDtLancamentoInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txtDtLancamentoInicial.LostFocus
        Call SemFocus(Me, Me.txtDtLancamentoInicial, 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, Me.txt_Entidade, 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, Me.txt_Filial, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed carteira code, shows its description, and blocks leaving the field while
    ''' an unknown numeric code is present.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            'Se o código da Carteira Anterior for valido, então não pesquisa novamente.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Text that is not numeric, including empty text, skips the query and is accepted: the
            ' label and the error icon are cleared and focus may leave.
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                'Instancia o Objeto Recordset
                Dim Rst_Busca As New ADODB.Recordset
                With Rst_Busca
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' zero-row test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim sSql As String

                ' When branch validation is on, the SQL comes from ValidarFiliaisCarteira;
                ' otherwise only active carteiras (X_ATIVO = 1) with this code are matched.
                If _validarFiliaisCarteiraFormaPagamento Then
                    sSql = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)
                Else
                    sSql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                ' Abrir_RecordSet receives the running method's name and the form name with the
                ' query, presumably for its own error reporting.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Busca, sSql)
                sSql = String.Empty

                ' No rows means an unknown or inactive code; otherwise the description comes from
                ' the first row and any earlier error icon is cleared.
                If Rst_Busca.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    txt_Carteira.SelectAll()
                    ' Setting Cancel keeps focus in the field until a valid code is typed or the
                    ' field is emptied.
                    e.Cancel = True
                Else
                    'Exibe os Dados da Carteira
                    lbl_Carteira.Text = Rst_Busca.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed only on the success path; if an exception is thrown
                ' first, control goes straight to Trata_Erros.
                Rst_Busca.Close()
                Rst_Busca = Nothing
            Else

                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' Errors are reported with the handler's name; Cancel is not set, so focus may still
            ' leave the field.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio.GotFocus
        ' The convênio, company convênio and date fields pass 0 as the last ComFocus argument.
        Call ComFocus(Me, Me.txt_Convenio, "Código do Convênio.", 0)
    End Sub

    Private Sub txt_Convenio_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarConvenio()
        End If
    End Sub

    Private Sub txt_Convenio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Convênio check: empty text is allowed, an unknown numeric code blocks leaving, and
    ''' non-numeric text shows an error but does not block.
    ''' </summary>
    Private Sub txt_Convenio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating
        Try
            ' An empty field is treated as "no filter": the label and the error icon are cleared
            ' before any other test.
            If txt_Convenio.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                lbl_Convenio.Text = ""
                Exit Sub
            End If

            'Se o código Anterior for valido, então não pesquisa novamente.
            If txt_Convenio.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Convenio.Text) Then
                'Instancia o Objeto Recordset
                Dim RsConvenio As New ADODB.Recordset
                Dim sSql As String
                ' Rst_Busca and RsConvenio point to the same recordset, so opening it through one
                ' name and reading RecordCount through the other see the same data.
                Dim Rst_Busca As ADODB.Recordset = RsConvenio

                With Rst_Busca
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only convênios linked to the current company's bank account (Codigo_Empresa) are
                ' matched, so a code valid for another company is reported as not found.
                sSql = "SELECT CD_CONVENIO, " & _
                       "DS_CONVENIO " & _
                       "FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS " & _
                       "WHERE CD_CONVENIO = " & txt_Convenio.Text & " AND " & _
                       "(CD_EMPRESA_CONTA_CORRENTE = " & Codigo_Empresa & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConvenio, sSql)

                sSql = String.Empty

                ' Same outcome as the carteira check: zero rows selects the text and cancels, and
                ' a match shows DS_CONVENIO and clears the icon.
                If Rst_Busca.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    txt_Convenio.SelectAll()
                    e.Cancel = True
                Else
                    'Exibe os Dados do Convênio
                    lbl_Convenio.Text = Rst_Busca.Fields("DS_CONVENIO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Busca.Close()
                RsConvenio = Nothing
                Rst_Busca = Nothing
            Else

                lbl_Convenio.Text = ""
                ' Here non-numeric text gets an error message but no Cancel, so focus still moves
                ' on; for example "12a" shows the message and leaves the field.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Convenio_Empresa.GotFocus
        Call ComFocus(Me, Me.txt_Convenio_Empresa, "Código do Convênio de Empresa.", 0)
    End Sub

    Private Sub txt_Convenio_Empresa_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio_Empresa.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarConvenioEmpresa()
        End If
    End Sub

    Private Sub txt_Convenio_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Company-convênio check against TBL_CONVENIOS with no company filter; it follows the carteira
    ''' pattern for empty, unknown and non-numeric input.
    ''' </summary>
    Private Sub txt_Convenio_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio_Empresa.Validating
        Try
            'Se o código da Empresa de Convenio Anterior for valido, então não pesquisa novamente.
            If txt_Convenio_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Convenio_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                'Instancia o Objeto Recordset
                Dim Rst_Convenio As New ADODB.Recordset
                Dim Sql_Busca As String
                ' Rst_Busca is a second reference to Rst_Convenio; both names are set to Nothing
                ' after Close.
                Dim Rst_Busca As ADODB.Recordset = Rst_Convenio
                With Rst_Busca
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Sql_Busca = "SELECT DS_CONVENIO FROM DBO.TBL_CONVENIOS WHERE CD_CONVENIO = " & txt_Convenio_Empresa.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Convenio, Sql_Busca)
                Sql_Busca = String.Empty

                ' An unknown numeric code selects the text and sets Cancel, so the user must fix
                ' or clear it before leaving.
                If Rst_Busca.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio_Empresa, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    txt_Convenio_Empresa.SelectAll()
                    e.Cancel = True
                Else
                    'Exibe os Dados do Convênio de Empresa
                    lbl_Convenio_Empresa.Text = Rst_Busca.Fields("DS_CONVENIO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Busca.Close()
                Rst_Convenio = Nothing
                Rst_Busca = Nothing
            Else

                ' Non-numeric or empty text clears the description and the error icon without
                ' querying.
                lbl_Convenio_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio_Empresa, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_DtBase_Juros_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBase_Juros.GotFocus
        Call ComFocus(Me, Me.txt_DtBase_Juros, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtBase_Juros_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBase_Juros.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Base date for interest: a filled value must pass Format_Data, and a blank value is filled
    ''' in, so the field is never left empty after validation.
    ''' </summary>
    Private Sub txt_DtBase_Juros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtBase_Juros.Validating
        Try
            If Trim(txt_DtBase_Juros.Text) <> "" Then

                ' Format_Data gets the control as well as its text; when it returns False the text
                ' is selected and focus stays.
                If Not Format_Data(txt_DtBase_Juros, txt_DtBase_Juros.Text) Then
                    txt_DtBase_Juros.SelectAll()
                    e.Cancel = True
                End If

            Else

                'Caso nao seja informado uma data, ou seja, caso esteja vazio, passa a data atual
                txt_DtBase_Juros.Text = Busca_DataHora_Servidor(1)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The emission-date pair below follows the same rules as the Data Inicial / Data Final pair
    ''' further down.
    ''' </summary>
    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call ComFocus(Me, Me.txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' End emission date: it must be a valid date; a blank start date is copied from it; an end
    ''' earlier than the start only shows an error icon and does not set Cancel.
    ''' </summary>
    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            'Condição Se a Data estiver preenchida
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                'Condição Caso a Data seja informada Inválida
                If Not Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                Else

                    ' Copying the end date into a blank start date keeps CDate on the next line
                    ' from failing on empty text.
                    If Trim(txt_DtEmissao_Inicial.Text) = "" Then
                        txt_DtEmissao_Inicial.Text = txt_DtEmissao_Final.Text
                    End If

                    'Se a Data final for menor que a data inicial exibe o erro no controle
                    If CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                        ' Example: start 10/05 and end 01/05 shows this icon, but focus still
                        ' moves on because Cancel stays False.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If

                End If
            Else
                'Condição Se a Data não estiver preenchida

                If Not IsDate(txt_DtEmissao_Final.Text) Then

                    ' Blank text is never a date, so a blank end date always takes the start date,
                    ' which may itself be blank.
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text

                End If

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        Call ComFocus(Me, Me.txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Start emission date: an invalid value blocks leaving; a valid one fills a blank end date or
    ''' rechecks the existing end date.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            'Condição Se a Data estiver preenchida
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                'Condição Caso a Data seja informada Inválida
                If Not Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    ' Exiting here skips the icon clearing at the end, so the error Format_Data
                    ' may have set stays visible.
                    txt_DtEmissao_Inicial.SelectAll()
                    e.Cancel = True
                    Exit Sub
                Else
                    'Condição Caso a Data seja informada Correta
                    If Trim(txt_DtEmissao_Final.Text) = "" Then
                        ' A single filled start date gives a one-day range, for example start
                        ' 05/03 with blank end becomes 05/03 to 05/03.
                        txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                    Else
                        ' The same event args are passed on, so a Cancel set by the end-date check
                        ' also keeps focus here; Exit Sub keeps the end-date icon that check may
                        ' have just set.
                        Call txt_DtEmissao_Final_Validating(Me, e)
                        Exit Sub
                    End If
                End If
            Else
                'Condição Se a Data nao estiver preenchida
                txt_DtEmissao_Final.Text = ""
            End If



            ' Reached after an end date was filled from the start date or after both were cleared;
            ' both icons are reset because the pair is consistent again.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, Me.txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rules as the emission end date, for the Data Inicial / Data Final pair; here an invalid
    ''' value also has its text selected.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            'Condição Se a Data estiver preenchida
            If Trim(txt_DtFinal.Text) <> "" Then
                'Condição Caso a Data seja informada Inválida
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    txt_DtFinal.SelectAll()
                    e.Cancel = True
                Else

                    ' Fills a blank start date before the comparison, so CDate always gets two
                    ' dates.
                    If Trim(txt_DtInicial.Text) = "" Then
                        txt_DtInicial.Text = txt_DtFinal.Text
                    End If

                    'Se a Data final for menor que a data inicial exibe o erro no controle
                    If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                        ' A reversed range only shows the icon; the search routine gets whatever
                        ' the fields contain.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If

                End If
            Else
                'Condição Se a Data não estiver preenchida

                If Not IsDate(txt_DtFinal.Text) Then

                    ' A blank end date always takes the start date's text.
                    txt_DtFinal.Text = txt_DtInicial.Text

                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, Me.txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Start date of the main range, with the same flow as the emission start date: invalid blocks,
    ''' valid fills or rechecks the end date, blank clears the end date.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            'Condição Se a Data estiver preenchida
            If Trim(txt_DtInicial.Text) <> "" Then

                'Condição Caso a Data seja informada Inválida
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    txt_DtInicial.SelectAll()
                    e.Cancel = True
                    Exit Sub
                Else
                    'Condição Caso a Data seja informada Correta
                    If Trim(txt_DtFinal.Text) = "" Then
                        ' For example, start 01/02 with no end date gives the range 01/02 to
                        ' 01/02.
                        txt_DtFinal.Text = txt_DtInicial.Text
                    Else
                        ' When an end date already exists, the end-date check decides the icons
                        ' and Cancel; Exit Sub stops the lines below from clearing an icon it just
                        ' set.
                        Call txt_DtFinal_Validating(Me, e)
                        Exit Sub
                    End If
                End If

            Else
                'Condição Se a Data nao estiver preenchida
                txt_DtFinal.Text = ""
            End If
            ' Reached when the end date was just filled from the start date or both are blank, so
            ' neither field can hold a reversed range.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodBase.GetCurrentMethod().Name, _
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDtLancamentoFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txtDtLancamentoFinal.GotFocus
        ' The posting-date end field shows the same "Data Final." hint as the main end date.
        Call ComFocus(Me, Me.txtDtLancamentoFinal, "Data Final.", 0)
    End Sub

    ''' <summary>
    ''' Posting-date keystrokes go through the same Numeros filter as the other date and code
    ''' fields.
    ''' </summary>
    Private Sub txtDtLancamentoFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDtLancamentoFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
