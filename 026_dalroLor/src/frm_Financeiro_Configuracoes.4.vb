' This partial of the financial-settings form loads the screen, turns keystrokes and toolbar
' clicks into commands, and validates three code fields (carteira, forma de pagamento, convênio)
' against the database. Toolbar buttons do not call the commands directly: each sends its
' configured key through SendKeys, and the form's KeyDown handler matches that key against the
' Cd_* codes to run Novo, Gravar, Alterar, Cancelar, Informacao_Tabelas or Close. Load binds the
' form-level recordset TbUsuarios_Teclas to CnBanco and sets two flags,
' Usa_Controle_Conta_Corrente and validarFiliaisCarteiraPagamento, before calling Localizar.
' FormClosed closes that same recordset. Each code field follows one pattern: focus helpers, a
' KeyPress character filter, a search key that opens a lookup form after setting frm_Nome, and a
' Validating query that keeps focus in the field when no row matches.
Imports ADODB
Imports nMivorio.TabOrder

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    'Rotina de Cadastro

    'Variáveis Auxiliares

#Region "Novo"
    ''' <summary>
    ''' Prepares the form for a new record. Comando 0 first offers to save an edit in progress, and
    ''' Comando 2 closes TbUsuarios_Teclas if it is open (State 1 is ADO's open state). Any other
    ''' value skips both. The only call in this file passes 0, from the Cd_Novo key branch.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint with the waiting text before the rest of the
            ' routine runs on the UI thread.
            Application.DoEvents()

            'Grava Registro Anterior Caso Exista uma Edição em Aberto
            If Comando = 0 Then
                ' A disabled Editar button is taken to mean a record is already being edited, so
                ' only then is the user asked whether to save it.
                If btn_Editar.Enabled = False Then
                    ' Answering No goes on to the new-record steps without calling Gravar, so the
                    ' pending changes are not saved.
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If

            End If

            'Fecha o recordset da Consulta SQL
            If Comando = 2 Then If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()


            Type_Cast(Me)


            Controla_Botoes(1)

            ' This line is reached only when every step above succeeds. An exception leaves the
            ' waiting text in st_Status and goes to the Catch. This routine writes to this form's
            ' st_Status, while the other handlers write to frm_Principal.st_Status.
            st_Status.Text = "Pronto."

        Catch Ex As Exception

            ' Every handler in this file reports errors the same way: the exception message, then
            ' a line with the current method's name taken by reflection (here "Novo"), passed to
            ' Trata_Erros with the form's name.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "Formata_Campos"
    ''' <summary>
    ''' Normalises the risk, interest, fine and day fields. Any text that IsNumeric rejects,
    ''' including an empty box, becomes 0. The two percentage fields are then rewritten with VB's
    ''' "Standard" format, which uses two decimals and the current culture's separators.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            '0 Caso nenhum valor seja informado
            If Not IsNumeric(txt_Risco_Medio.Text) Then txt_Risco_Medio.Text = 0
            If Not IsNumeric(txt_Risco_Baixo.Text) Then txt_Risco_Baixo.Text = 0
            If Not IsNumeric(txt_Risco_Alto.Text) Then txt_Risco_Alto.Text = 0

            If Not IsNumeric(txt_PrJuros_Mensal.Text) Then txt_PrJuros_Mensal.Text = 0
            If Not IsNumeric(txt_PrMulta_Mensal.Text) Then txt_PrMulta_Mensal.Text = 0

            ' The day count is only forced to 0 when it is not numeric. Unlike the two percentage
            ' fields below, it is not reformatted.
            If Not IsNumeric(txt_Dias_Data_Base_Juros_Multa.Text) Then txt_Dias_Data_Base_Juros_Multa.Text = 0

            'Formata valores com duas casas decimais
            txt_PrJuros_Mensal.Text = Format(txt_PrJuros_Mensal.Text, "Standard")
            ' Example under a pt-BR culture: "1234,5" becomes "1.234,50", and a field that held
            ' "abc" first becomes 0 and then "0,00".
            txt_PrMulta_Mensal.Text = Format(txt_PrMulta_Mensal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "frm_Financeiro_Configuracoes_FormClosed"
    ''' <summary>
    ''' Cleans up when the form closes, whether through Me.Close in the Cd_Sair branch or any other
    ''' way. The recordset is closed only if its State is 1 (open), and the reference is released
    ''' before Libera_Form is given the form.
    ''' </summary>
    Private Sub frm_Financeiro_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            'Fecha Conexao
            If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()
            TbUsuarios_Teclas = Nothing

            Libera_Form(Me)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "frm_Financeiro_Configuracoes_KeyDown"
    ''' <summary>
    ''' Form-level dispatcher for the configurable command keys. Each branch compares the key with
    ''' one Cd_* code and requires Shift to be up; e.Shift is a Boolean, so "= 0" holds when Shift
    ''' is False. The first match runs its command and exits, so a key runs at most one command.
    ''' e.Handled stays False, which leaves the key free for further processing.
    ''' </summary>
    Private Sub frm_Financeiro_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                ' Moving focus to the combo first makes the control that had focus run its leave
                ' and validation events before the new record is prepared. The combo is focused
                ' only when it is enabled.
                If cmb_Exibir_Produtos_Duplicata.Enabled Then cmb_Exibir_Produtos_Duplicata.Focus()

                Novo(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Gravar(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If cmb_Exibir_Produtos_Duplicata.Enabled Then cmb_Exibir_Produtos_Duplicata.Focus()

                Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                ' Passes the table name and the SEL_ view name used for this screen's data.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CONFIGURACOES", "SEL_FINANCEIRO_CONFIGURACOES")

                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                ' Closing raises FormClosed, which releases TbUsuarios_Teclas.
                Me.Close()

                Exit Sub
            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "frm_Financeiro_Configuracoes_KeyPress"
    ''' <summary>
    ''' Each key character that reaches the form is handed to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_Financeiro_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "frm_Financeiro_Configuracoes_Shown"
    ''' <summary>
    ''' Acts only when frm_Nome equals "CHAMOU_CADASTRO" and Codigo_Pesquisado is above zero. In
    ''' that case Localizar runs again, after the call already made at the end of Load. Any other
    ''' frm_Nome value does nothing here.
    ''' </summary>
    Private Sub frm_Financeiro_Configuracoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"

                    'Verifica se algum Codigo foi Pesquisado no Cadastro e se Retornou algum Registro
                    If Codigo_Pesquisado > 0 Then Localizar()

            End Select

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Initialisation order matters here. The recordset must be bound to CnBanco, and both
    ''' permission flags must be set, before Localizar runs at the end. The Validating handlers
    ''' later read validarFiliaisCarteiraPagamento as well. TabOrderManager is built outside the
    ''' Try, so an exception in its constructor does not reach Trata_Erros.
    ''' </summary>
    Private Sub frm_Financeiro_Configuracoes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim TabOrder = New TabOrderManager(Me)

        Try
            ' AcrossFirst is the tab-order scheme this form applies to its controls.
            TabOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            'Dicas da Barra de Menu
            Dicas_BarraMenu(Me, bar_Menu)

            'Carrega combo com impressoras instaladas
            Carregar_Impressoras()

            'Carrega Imagens
            Carrega_Imagens()

            'Carrega Configurações do Formulário
            Carrega_Configuracoes_Formulario(Me)

            'Para cada Txt_Controle cria um txtFoco para tratar o Change e LostFocus
            Cria_TxtFoco(Me)

            'Rotina de Cadastro
            TbUsuarios_Teclas.ActiveConnection = CnBanco
            ' A client-side cursor makes ADO fetch the result locally, which keeps RecordCount
            ' accurate. The Validating handlers use the same setting on their own recordsets for
            ' their RecordCount = 0 checks.
            TbUsuarios_Teclas.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            'Busca Tela de Gestão Financeira
            If IsNumeric(Cod_Grupo_Usuario) Then
                ' When Cod_Grupo_Usuario is numeric, access is checked per group. For example,
                ' group 3 with any row in the group table gives Usa_Controle_Conta_Corrente = 1,
                ' and no rows give 0. Otherwise the check falls back to the per-user table keyed
                ' by Codigo_Usuario.
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If

            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If

            End If

            ' Reads the system-wide flag that decides, in the Carteira and FrPagto Validating
            ' handlers, between the ValidarFiliais* query builders and the plain active-code
            ' queries.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Runs last, so the recordset connection and both flags are already set.
            Localizar()

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "Impressora"
    ''' <summary>
    ''' Rebuilds the DANFE printer combo. The combo is cleared first, so repeated calls do not
    ''' duplicate entries. An empty first item allows "no printer", and each installed printer is
    ''' added wrapped in brackets; for example, "Printer A" is listed as "[ Printer A ]". The item
    ''' text therefore includes the brackets and spaces.
    ''' </summary>
    Private Sub Carregar_Impressoras()
        Try
            Dim impressora As String
            impressora = ""

            cmb_Impressora_Danfe.Items.Clear()
            cmb_Impressora_Danfe.Items.Add("")
            For Each impressora In Printing.PrinterSettings.InstalledPrinters
                cmb_Impressora_Danfe.Items.Add("[ " + impressora + " ]")
            Next

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Editar no BarraMenu "
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Busca_Descricao_Tecla returns the name of the key configured for Cd_Editar, and the
            ' braces turn it into SendKeys syntax. For example, "F3" is sent as "{F3}" to the
            ' active window, where the form's KeyDown handler runs Alterar. The other toolbar
            ' buttons follow the same route.
            SendKeys.Send(("{" + (Busca_Descricao_Tecla(Cd_Editar) + "}")))

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Salvar no BarraMenu "
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Sends the key set for Cd_Salvar, which the KeyDown handler turns into Gravar(0).
            SendKeys.Send(("{" + (Busca_Descricao_Tecla(Cd_Salvar) + "}")))

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Cancelar no BarraMenu "
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' Sends the key set for Cd_Cancelar. The KeyDown handler then focuses the combo when
            ' it is enabled and calls Cancelar.
            SendKeys.Send(("{" + (Busca_Descricao_Tecla(Cd_Cancelar) + "}")))

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Ajuda no BarraMenu "
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' The form's KeyDown handler has no branch for Cd_Ajuda, so this keystroke passes
            ' through it without running a command.
            SendKeys.Send(("{" + (Busca_Descricao_Tecla(Cd_Ajuda) + "}")))

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Informação no BarraMenu "
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the key set for Cd_InfoTab, which leads to Informacao_Tabelas.
            SendKeys.Send(("{" + (Busca_Descricao_Tecla(Cd_InfoTab) + "}")))

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Sair no BarraMenu "
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Sends the key set for Cd_Sair, which closes the form through the KeyDown handler.
            SendKeys.Send(("{" + (Busca_Descricao_Tecla(Cd_Sair) + "}")))

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botao Histórico de Alterações no BarraMenu "
    ''' <summary>
    ''' The click does nothing unless Codigo_Filial is numeric. frm_Nome is set before
    ''' Centra_Pesquisa opens the log search, so that form can tell which screen called it. Unlike
    ''' the other buttons, this handler has no Try block.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        'Verifica se algum Filial foi setada para exibição dos Logs de Alterações
        If IsNumeric(Codigo_Filial) Then
            'Pesquisa Histórico de Alterações, passando:
            '1º) O Nome do Formulário (Me.Name)
            '2º) Vazio para Carregar o Código definido na tela do Histórico ("")
            '3º) True para Abrir tela com Pesquisando ou False para Pesquisar os Dados
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub
#End Region

#Region "Txt_Carteira"

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        ' The final argument is 1 for Carteira and FrPagto, while the Convênio field passes 0.
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' The typed character's code goes through Numeros, and the code it returns replaces the
        ' typed character. Numeros therefore decides what can be entered in the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            'Pesquisa Carteira ao Pressionar F4 no Código
            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the carteira code when the field is left. Text equal to txt_DescCampo exits with no
    ''' check. Non-numeric text, including empty, clears the description and the error icon and lets
    ''' focus leave. A numeric code with no matching row shows the error icon and sets e.Cancel,
    ''' which keeps focus in the field. A match writes DS_CARTEIRA into lbl_Carteira and clears the
    ''' icon.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            'Caso Desejar Sair do Campo pressione ESC
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            'Verifica a Numeração do Codigo Digitado
            If IsNumeric(txt_Carteira.Text) Then

                'Pesquisa Carteira
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim TbCarteira As New ADODB.Recordset
                TbCarteira.ActiveConnection = CnBanco
                TbCarteira.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim sql As String
                If validarFiliaisCarteiraPagamento Then
                    ' The text is already known to be numeric. CInt still rounds a fractional
                    ' value and throws for one outside the Integer range, and that exception ends
                    ' in the Catch.
                    sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    ' Without branch validation, only active carteiras (X_ATIVO = 1) with this
                    ' code count as found.
                    sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If
                ' Abrir_RecordSet receives the method and form names along with the recordset and
                ' SQL, alongside opening it with the query.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCarteira, sql)
                sql = String.Empty
                'Caso Nenhum Registro seja Encontrado
                If TbCarteira.RecordCount = 0 Then

                    'Aplica Provider de Erro
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)

                    'Impede que o foco Saia do txt_Carteira
                    e.Cancel = True

                Else

                    'Mostra a Descrição da Carteira
                    lbl_Carteira.Text = TbCarteira.Fields("DS_CARTEIRA").Value

                    'Remove Provider de Erro
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Closing happens in both the found and not-found branches. An exception raised
                ' earlier skips it and jumps to the Catch.
                TbCarteira.Close()
                TbCarteira = Nothing

            Else

                'Limpa Nome da Carteira
                lbl_Carteira.Text = ""

                'Remove Provider de Erro
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The "_Carteira" suffix on frm_Nome identifies which field of this form the lookup belongs
    ''' to, for example "frm_Financeiro_Configuracoes_Carteira". "frm_Carteira" tells frm_PesqPadrao
    ''' which search to run.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try
            'Pesquisa Carteira, passando:
            '1º) O Nome do Formulário (Me.Name)
            '2º) True para Abrir tela com Pesquisando ou False para Pesquisar os Dados
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Txt_FrPagto"

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' Uses the same Numeros character filter as the Carteira field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try
            'Pesquisa Forma de Pagamento ao Pressionar F4 no Código
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the Carteira check, but against formas de pagamento. An unknown numeric code
    ''' keeps focus here, while non-numeric text clears lbl_FrPagto and lets focus leave.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            'Caso Desejar Sair do Campo pressione ESC
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            'Verifica a Numeração do Codigo Digitado
            If IsNumeric(txt_FrPagto.Text) Then

                'Pesquisa Forma de Pagamento
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim TbFrPagto As New ADODB.Recordset
                TbFrPagto.ActiveConnection = CnBanco
                TbFrPagto.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim sql As String
                If validarFiliaisCarteiraPagamento Then
                    ' With branch validation on, ValidarFiliaisFormaPagamento builds the query
                    ' from the converted code. Otherwise the plain query below accepts only active
                    ' rows.
                    sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFrPagto, sql)
                sql = String.Empty

                'Caso Nenhum Registro seja Encontrado
                If TbFrPagto.RecordCount = 0 Then

                    'Aplica Provider de Erro
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)

                    'Impede que o foco Saia do txt_FrPagto
                    e.Cancel = True

                Else

                    'Mostra o Nome da Forma de Pagamento
                    lbl_FrPagto.Text = TbFrPagto.Fields("DS_FORMA_PAGAMENTO").Value

                    'Remove Provider de Erro
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' Closed after both branches. An exception before this line skips the close and
                ' goes to the Catch.
                TbFrPagto.Close()
                TbFrPagto = Nothing

            Else

                'Limpa Nome da Forma de Pagamento
                lbl_FrPagto.Text = ""

                'Remove Provider de Erro
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click

        Try
            'Pesquisa Forma de Pagamento, passando:
            '1º) O Nome do Formulário (Me.Name)
            '2º) True para Abrir tela com Pesquisando ou False para Pesquisar os Dados
            frm_Nome = Me.Name & "_FrPagto"
            ' frm_Nome ends in "_FrPagto", so the lookup is tied to this field.
            ' "frm_Forma_Pagamento" selects the search that frm_PesqPadrao runs.
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Txt_Convenio"

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.GotFocus

        ' This field passes 0 as the last ComFocus argument, where the Carteira and FrPagto fields
        ' pass 1.
        Call ComFocus(Me, txt_Convenio, "Código da Convênio.", 0)

    End Sub

    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.LostFocus

        Call SemFocus(Me, txt_Convenio, 1)

    End Sub

    Private Sub txt_Convenio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio.KeyDown

        Try
            'Pesquisa Convênio ao Pressionar F4 no Código
            If e.KeyCode = Cd_Campo_Pesq Then btn_Convenio_Click(sender, e)

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Checks the convênio code against the boleto convênio view, limited to rows whose
    ''' CD_EMPRESA_CONTA_CORRENTE equals Codigo_Empresa. The same code under another company is
    ''' reported as not found. Unlike the other two fields, this check has no branch-validation
    ''' switch and no status-bar message.
    ''' </summary>
    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating

        Try

            'Caso Desejar Sair do Campo pressione ESC
            If txt_Convenio.Text = txt_DescCampo Then Exit Sub

            'Verifica a Numeração do Codigo Digitado
            If IsNumeric(txt_Convenio.Text) Then

                Dim TbConvenio As New ADODB.Recordset
                Dim SQL As String
                With TbConvenio
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_CONVENIO, NR_NOSSO_NUMERO_INI " &
                          "FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = " & txt_Convenio.Text &
                          " AND (CD_EMPRESA_CONTA_CORRENTE = " & Codigo_Empresa & ")"

                    ' The query is built by concatenating the field text and Codigo_Empresa. Only
                    ' numeric text reaches this point, because of the IsNumeric check above.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConvenio, SQL)
                    SQL = String.Empty
                    'Caso Nenhum Registro seja Encontrado
                    If .RecordCount = 0 Then

                        'Aplica Provider de Erro
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        'Impede que o foco Saia do txt_Convenio
                        e.Cancel = True

                    Else

                        'Mostra a Descrição do Convenio
                        lbl_Convenio.Text = .Fields("DS_CONVENIO").Value

                        'Remove Provider de Erro
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed inside the With block, after the description has
                    ' been read.
                    .Close()
                    TbConvenio = Nothing
                End With

            Else

                'Limpa Nome do Convenio
                lbl_Convenio.Text = ""

                'Remove Provider de Erro
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
