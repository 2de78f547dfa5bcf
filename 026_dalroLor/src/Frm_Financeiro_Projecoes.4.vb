' Runs a keyboard-driven maintenance screen for financial projection records. Function keys are
' handled in the form-level KeyDown, which dispatches to Novo, Gravar, Localizar, Relatorio,
' Alterar, Excluir, Cancelar or Close. Each toolbar button only sends its key through SendKeys, so
' the mouse and the keyboard both end up in that one handler. On Shown the form loads permissions,
' binds its two recordsets to the shared connection, reads user and branch settings, builds the
' repository objects, and then either starts a blank record or loads a record picked on another
' screen. Field validation marks problems in frm_Principal's ErrorProvider, and that error state
' later decides whether searching or closing may go ahead.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form


#Region "Teclas de Funcao KeyDown"
    ''' <summary>
    ''' Each branch runs only when Shift is not held (the Boolean e.Shift compares equal to 0 when
    ''' it is False) and exits after its action, so one key press triggers at most one command.
    ''' Cd_Novo, Cd_Salvar and the other codes are shared key settings, so the actual keys depend on
    ''' them.
    ''' </summary>
    Private Sub frm_Financeiro_Projecoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Novo(0) prepares a blank record; focus moves to the code box only if Novo left
                ' it enabled, because focusing a disabled control would do nothing useful.
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Both here and in FormClosing, a disabled btn_Editar is treated as a record still
                ' being edited. The offer to save before searching is made only when the user has
                ' alter permission and the current lbl_Cod code already exists in
                ' TBL_FINANCEIRO_PROJECOES.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_PROJECOES", "CD_LANCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                ' Declining the save clears the shared error marks, so stale
                                ' validation errors from the abandoned edit do not block the
                                ' search below.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any error left on the provider, for example from a Gravar that failed
                ' validation, stops the search and keeps the user on the current data.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                Else
                    ' frm_Nome is a shared variable that identifies the calling form. It is set
                    ' before the search form opens, and Localizar then loads whatever the search
                    ' produced.
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Projecoes, "frm_Financeiro_Projecoes", False, False)
                    Localizar()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to the code box before Cancelar runs, so the screen is left ready for
                ' typing a new code.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_PROJECOES", "SEL_FINANCEIRO_PROJECOES")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, which may still ask to save or cancel the close.
                Me.Close()
            End If
        Catch ex As Exception
            ' The error text includes the name of the running method, so the report shows which
            ' event failed.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Teclas de Funcao Enter_Tab"
    Private Sub frm_Financeiro_Projecoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab with the same event args, so that
            ' routine may change or consume the character before the focused control sees it.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Novo"
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla turns the configured key code into its key name, and the
            ' braces are the SendKeys syntax for a named key. The click therefore replays the
            ' function key and is handled by the KeyDown dispatcher, with identical behaviour for
            ' mouse and keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Editar"
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Excluir"
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Pesquisar"
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only on this button path; pressing the search key directly leaves
            ' it as it was.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Imprimir"
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Salvar"
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Cancelar"
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Ajuda"
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' The KeyDown handler in this class has no branch for Cd_Ajuda, so this keystroke is
            ' not acted on there.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Informacao sobre Tabelas"
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botao Sair"
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Form - Shown"
    Private Sub frm_Financeiro_Projecoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' Permissions are loaded first because KeyDown and FormClosing both read TbPermissoes
            ' fields such as X_ALTERAR.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Both recordsets get the shared connection and a client-side batch cursor here,
            ' before Novo or Localizar run further down.
            TbProjecao.ActiveConnection = CnBanco
            TbProjecao.CursorLocation = CursorLocationEnum.adUseClientBatch

            TbProjecao_Total.ActiveConnection = CnBanco
            TbProjecao_Total.CursorLocation = CursorLocationEnum.adUseClientBatch

            Dim Ds_Configuracao As DataSet = New DataSet
            Ds_Configuracao = Get_Configuracoes_Usuario()
            ' The flag is assigned only when the settings query returns at least one row;
            ' otherwise it keeps whatever value it already had.
            If Ds_Configuracao.Tables.Count > 0 Then
                If Ds_Configuracao.Tables(0).Rows.Count > 0 Then
                    X_Permitir_Gerar_Contas_APagar_APartir_da_Projecao_Financeira = Ds_Configuracao.Tables(0).Rows(0).Item("X_PERMITIR_GERAR_CONTAS_APAGAR_APARTIR_DA_PROJECAO_FINANCEIRA").ToString
                End If
            End If

            Dim Ds_Configuracao_Filial As DataSet = New DataSet
            Ds_Configuracao_Filial = Get_Configuracoes_Filial()
            If Ds_Configuracao_Filial.Tables.Count > 0 Then
                If Ds_Configuracao_Filial.Tables(0).Rows.Count > 0 Then
                    ' The branch's cost regime is read as text into Nr_Regime_Apuracao_Custo and
                    ' compared numerically below.
                    Nr_Regime_Apuracao_Custo = Ds_Configuracao_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                End If
            End If

            _repositorioBase = RepositorioBaseEmpresarial.ObterInstancia

            _financeiroRepositorio = New FinanceiroRepositorio(_repositorioBase)

            ' The payment authorisation setting comes from the repository configuration for the
            ' current Codigo_Empresa and Codigo_Filial, which is why the repository must be
            ' created on the two lines above first.
            autorizacaoControlePagamentos = _financeiroRepositorio.ObterConfiguracao(Codigo_Empresa, Codigo_Filial).AutorizacaoControlePagamentos

            ' Regime 0 or 2 disables the costs button; any other value, for example 1, leaves it
            ' as designed.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            ' The change marker is reset before Novo so the blank record does not start out
            ' looking modified.
            X_Alterou_Valores = False

            Novo(0)

            ' When another screen opened this form with frm_Nome "CHAMOU_CADASTRO" and a positive
            ' Codigo_Pesquisado, that record is loaded at once. Exit Sub then skips
            ' ConfigurarCamposStatus on that path.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            ConfigurarCamposStatus()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Configurar Status"
    ''' <summary>
    ''' Locks the status text box and shows a fixed caption on the status label, so the status
    ''' cannot be typed here.
    ''' </summary>
    Private Sub ConfigurarCamposStatus()
        txt_DsStatus.Enabled = False
        lbl_Status.Text = "[Contas a pagar]"
        lbl_Status.Enabled = True
    End Sub
#End Region

#Region "Form - Load"
    Private Sub frm_Financeiro_Projecoes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Load fires before Shown, so this system-wide flag is already read when the Shown
            ' setup runs. The query returns a Boolean with False as the fallback argument.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Codigo da Entidade"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Numeros receives the typed character code and its result replaces the key, so a filtered
        ' character is swapped for whatever code Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The field-search key opens the same entity search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order: empty text, then text equal to txt_DescCampo, then numeric lookup.
    ''' Empty or non-numeric input only marks an error without setting e.Cancel, so focus can still
    ''' leave. Only a numeric code with no matching entity, such as 15 when no row has CD_ENTIDADE
    ''' 15, cancels and keeps focus in the box.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Entidade.Text = ""
                Exit Sub
            End If

            ' When the text equals txt_DescCampo no lookup is done and the existing error state
            ' and label stay as they are.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim Tb_Pesquisa As Recordset
                Dim Sql As String
                Tb_Pesquisa = New ADODB.Recordset
                With Tb_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    ' CLng turns the text into a number before concatenation, so only digits reach
                    ' the SQL text. A value too large for Long throws and ends up in Trata_Erros.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(txt_Entidade.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A successful lookup fills the description label, clears this field's
                        ' error mark, and then shows the entity's observation message.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                        Procedures.ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                    End If

                    ' The recordset is closed and the reference dropped on both the found and
                    ' not-found paths.
                    .Close()
                End With
                Tb_Pesquisa = Nothing
            Else
                ' Non-numeric text clears the description and marks the field as required, without
                ' cancelling validation.
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try

            ' frm_Nome is set so the entity search form knows it was opened from here.
            ' SelecionouRegistroPesquisa is then checked so the observation message appears only
            ' when a record was actually chosen.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqEntidades, "", False, False)

            If SelecionouRegistroPesquisa Then
                Procedures.ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Codigo da Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The field-search key opens the branch search through the same handler as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the entity validation rules, but the lookup also filters on Codigo_Empresa, so a
    ''' branch code that exists only under another company is rejected. No observation message is
    ''' shown for branches.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()
                Dim Tb_Pesquisa As Recordset
                Dim Sql As String
                Tb_Pesquisa = New ADODB.Recordset
                With Tb_Pesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    ' CLng on the typed code plus the numeric company code keeps the statement to
                    ' numbers only.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(txt_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Pesquisa, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tb_Pesquisa = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Data de Lançamento"
    Private Sub txt_DtLancamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus
        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus
        SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date marks an error without cancelling. Otherwise Format_Data both reformats the
    ''' box and reports validity, and a False result keeps focus in the field.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating
        Try

            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtLancamento.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then e.Cancel = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            ' Opens the branch search with "frm_Filial" as its second argument and frm_Nome
            ' pointing back at this form.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Projecoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users with alter permission while btn_Editar is
            ' disabled. Users without that permission close with no prompt and no error check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open rather
                    ' than saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the discarded form is disposed at
                            ' once instead of waiting for the normal close.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Yes
                            Gravar(0)
                    End Select
                End If
                ' The close is cancelled whenever the ErrorProvider still holds errors, so a Yes
                ' whose Gravar failed validation keeps the form open. With No the provider was
                ' cleared first, so only marks set afterwards count.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Valor do Titulo"
    Private Sub txt_VlTitulo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.GotFocus
        ComFocus(Me, txt_VlTitulo, "Valor do Título.", 0)
    End Sub

    Private Sub txt_VlTitulo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo.KeyPress
        ' NumerosD also receives the focused control's current text, so the filter can judge the
        ' new key against what is already typed, for example a separator already present.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.LostFocus
        SemFocus(Me, txt_VlTitulo, 1)
    End Sub
#End Region

End Class
