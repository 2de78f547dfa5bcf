' Drives the screen that edits the budget configuration record for the current company and branch.
' Toolbar buttons do not act directly: each one sends its shortcut key, and the form's KeyDown
' handler routes every key to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio, so
' clicks and keystrokes take the same path. Load reads the user's permissions into TbPermissoes,
' binds TbConfiguracao_Pedidos to CnBanco and resets the screen with Novo(0). Shown then loads the
' saved configuration or pre-fills the codes. The company and branch boxes check their codes
' against the database and record failures in the main form's ErrorProvider, which closing and
' searching later consult through Verifica_ErrorProvider.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Funcoes"

    ''' <summary>
    ''' Normalises the two value boxes so they always hold formatted numeric text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the work starts; the same
            ' status-then-DoEvents pattern recurs in the lookups below.
            Application.DoEvents()

            ' Runs before Format so that an empty or non-numeric box becomes 0 and is formatted
            ' like any other number.
            If IsNumeric(txt_VlServicos_AVista.Text) = False Then txt_VlServicos_AVista.Text = 0
            If IsNumeric(txt_VlPadrao_Frete.Text) = False Then txt_VlPadrao_Frete.Text = 0

            txt_VlServicos_AVista.Text = Format(txt_VlServicos_AVista.Text, "Standard")
            txt_VlPadrao_Frete.Text = Format(txt_VlPadrao_Frete.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler in the form reports errors this way: the exception message plus the
            ' current method's name, taken by reflection, go to Trata_Erros with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the path. With 0 the call may offer to save pending edits first; with 2 the
    ''' configuration recordset is closed first; any other value goes straight to the reset. Only 0
    ''' is passed in this form.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled New button makes the shortcut a no-op, so the key obeys the same
                ' state as the button.
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Edit button is read as an open, unsaved edit, so the user is asked
                ' whether to save it before the fields are cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            If Comando = 2 Then
                ' State 1 is ADO's open state; the check avoids calling Close on a recordset that
                ' is not open.
                If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            End If

            Type_Cast(Me)

            ' Runs after Type_Cast(Me) so that whatever Type_Cast leaves in the value boxes is
            ' reformatted before the buttons are reset.
            Formata_Campos()

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Releases the form's recordsets and then the form itself; each Close is guarded by the
    ''' open-state check.
    ''' </summary>
    Private Sub frm_Orcamentos_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the X_Alterar permission get the save prompt and the error check; for anyone
    ''' else, closing is never cancelled here.
    ''' </summary>
    Private Sub frm_Orcamentos_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter on the prompt
                    ' keeps the form open instead of saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' Choosing No clears the error icons so earlier validation failures do
                            ' not block the close; when the MDI parent is closing, the form is
                            ' disposed at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' After Yes or No, the close is still cancelled while any control on the form
                ' carries an ErrorProvider message, for example a company code that failed
                ' validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for every action on the form. Each branch needs Shift to be up, since
    ''' e.Shift must equal vbEmpty, which is zero, so the same keys pressed with Shift fall through.
    ''' e.Handled stays False, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Orcamentos_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = vbEmpty Then
                e.Handled = False
                Novo(0)
                ' Focus moves to the company code only when Novo left that box enabled.
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = vbEmpty Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = vbEmpty Then
                e.Handled = False

                ' Before a search, a user with edit rights in the middle of an edit is asked to
                ' save, but only when Verifica_Localizar returns True for the current code. No is
                ' the default, and choosing No clears the error icons.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_ORCAMENTOS", "CD_CONFIGURACAO", 0) = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any error icon still on the form stops the search before the search window
                ' opens.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome is set before Centra_Pesquisa so the search form receives this form's
                ' name; Localizar runs once Centra_Pesquisa returns.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqOrcamentos_Configuracoes, "frm_Orcamentos_Configuracoes", False, False)

                Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = vbEmpty Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = vbEmpty Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = vbEmpty Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = vbEmpty Then
                e.Handled = False
                ' Focus is moved to the company box before Cancelar runs.
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = vbEmpty Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_ORCAMENTOS", "SEL_CONFIGURACOES_ORCAMENTOS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = vbEmpty Then
                e.Handled = False
                ' Close raises FormClosing, so leaving by shortcut also goes through the save
                ' prompt and the error check.
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is passed to Enter_Tab together with the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Permissions load first because FormClosing and the search branch read
    ''' TbPermissoes fields, and the recordset gets its connection and client-side cursor before
    ''' Novo(0) resets the screen.
    ''' </summary>
    Private Sub frm_Orcamentos_Configuracoes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            TbConfiguracao_Pedidos.ActiveConnection = CnBanco
            ' A client-side cursor gives the recordset a usable RecordCount once it is opened.
            TbConfiguracao_Pedidos.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Read once at load from the system defaults table and kept in the field for the
            ' form's lifetime.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Like the shortcut, this call does nothing if btn_Novo is disabled at this point.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Decides what the screen shows first. A caller that set frm_Nome to "CHAMOU_CADASTRO" with a
    ''' positive Codigo_Pesquisado gets that record loaded directly, and the company and branch
    ''' lookup is skipped.
    ''' </summary>
    Private Sub frm_Orcamentos_Configuracoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
            Application.DoEvents()

            ' Counts configurations for the session's company and branch. For example, company 1
            ' and branch 3 give the filter "CD_EMPRESA = 1 AND CD_FILIAL = 3". If the count is
            ' above zero, that row's CD_CONFIGURACAO goes into Codigo_Pesquisado before Localizar
            ' is called.
            If Busca_Count("TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa &
                           " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO",
                                                       "TBL_CONFIGURACOES_ORCAMENTOS",
                                                       "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                Localizar()

            Else
                ' With no saved configuration, the codes are pre-filled from the session, and the
                ' description labels are fetched only when the codes are numeric, so the lookup
                ' filters stay numeric.
                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                If IsNumeric(txt_Empresa.Text) = True Then lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")
                If IsNumeric(txt_Filial.Text) = True Then lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes"

    ''' <summary>
    ''' Busca_Descricao_Tecla turns the shortcut code into a key name, and SendKeys sends it in
    ''' braces; if the name were F2, the string would be "{F2}". The keystroke then reaches the
    ''' form's KeyDown handler, so the button and the shortcut run the same branch. The other
    ''' buttons below work the same way with their own codes.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search keystroke is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Empresa"

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ' ComFocus and SemFocus are paired on entering and leaving the box, with the same hint
        ' mode 1; the branch box below repeats this.
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the company search just as the button beside the box
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the company code when focus leaves the box. Text equal to txt_DescCampo is skipped. A
    ''' numeric code is looked up in TBL_EMPRESAS; if no row matches, e.Cancel keeps focus in the
    ''' box, and if a row matches, its name fills the label and an empty message clears the error.
    ''' Any other text, including an empty box, clears the label and sets an error but does not
    ''' cancel, so focus can leave while the error still blocks closing and searching.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbCliFor As New ADODB.Recordset
                Dim SQL As String

                With TbCliFor
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_EMPRESA, " &
                          "DS_EMPRESA " &
                          "FROM DBO.TBL_EMPRESAS " &
                          "WHERE CD_EMPRESA = " & txt_Empresa.Text
                End With
                ' The recordset is opened with the client cursor set above, so the RecordCount
                ' check below is reliable.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCliFor, SQL)
                SQL = String.Empty

                If TbCliFor.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)

                    e.Cancel = True

                Else
                    lbl_Empresa.Text = TbCliFor.Fields("DS_EMPRESA").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is local to this check, so it is closed and released on each
                ' validation.
                TbCliFor.Close()
                TbCliFor = Nothing

            Else
                lbl_Empresa.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' Same caller convention as the main search: frm_Nome names this form before the
            ' company search window is centred and shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Filial"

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
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' An empty branch code is handled before the txt_DescCampo check. It clears the label
            ' and sets the required-field error without cancelling, so focus may still leave.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            ' A numeric branch code is checked against the branch table, restricted to the company
            ' typed on the form.
            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbCliFor As New ADODB.Recordset
                Dim SQL As String

                With TbCliFor
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch is looked up under the company code typed in txt_Empresa.
                    SQL = "SELECT DS_FILIAL " &
                          "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                          "WHERE CD_FILIAL = " & txt_Filial.Text &
                          " AND CD_EMPRESA = " & Val(txt_Empresa.Text)
                End With
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCliFor, SQL)
                SQL = String.Empty

                ' Val turns a non-numeric or empty company box into 0, so the query stays
                ' well-formed. For example, company "" and branch 5 give "CD_FILIAL = 5 AND
                ' CD_EMPRESA = 0", which matches only rows stored under company 0.
                If TbCliFor.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                    ' An unknown branch keeps focus in the box, as the company check does.
                    e.Cancel = True

                Else
                    lbl_Filial.Text = TbCliFor.Fields("DS_FILIAL").Value

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbCliFor.Close()
                TbCliFor = Nothing

            Else
                ' Non-empty text that is not a number gets the same required-field message as an
                ' empty box, and focus may leave.
                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
