' Maintains one record of table TBL_PDV_IMPRESSORAS: a printer name, a branch code checked against
' TBL_EMPRESAS_FILIAIS for the current company, and three money fields kept in Standard numeric
' format. Every toolbar button sends its shortcut key with SendKeys, so buttons and keyboard share
' one path through the form's KeyDown handler, which calls Novo, Gravar, Localizar, Alterar,
' Excluir, Cancelar and Relatorio. A disabled btn_Editar marks an unsaved record on screen, and
' the New, Search and Close paths read it before offering to save. Load must fetch TbPermissoes
' before the close and search paths read its X_Alterar flag, and FormClosed closes and releases
' both recordsets.
Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    '=========================================================
    '= DECLARAÇÕES DE VETORES COM RECORD SET
    'DECLARAÇÃO DE RECORDSET

    '--------------------------------------------
    ' Novo - Apaga Campos
    '--------------------------------------------
    Private Sub Novo(ByVal Comando As Byte)
        ' Comando 0 is the interactive reset: it obeys the New button's state and offers to save
        ' first. Comando 2 also closes TbStatus. Any other value only clears the screen. Load and
        ' the New shortcut both call Novo(0).
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint before the work starts. The same pattern is
            ' used in Formata_Campos and the branch lookup.
            Application.DoEvents()

            If Comando = 0 Then
                ''Se o botão NOVO estiver desabilitado.
                If btn_Novo.Enabled = False Then
                    ' When New is disabled the reset is refused and the screen keeps its current
                    ' data. The status text set above is left in place.
                    Exit Sub
                End If

                ' Per the FormClosing header, a disabled Edit button means a record is being
                ' edited. Answering No discards those edits, because the fields are cleared below
                ' anyway.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' A State of 1 is ADO's open state. The check avoids calling Close on a recordset
                ' that was never opened.
                If TbStatus.State = 1 Then TbStatus.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            ' New records start with the second entry of cmbAtivo selected.
            cmbAtivo.SelectedIndex = 1

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Every handler reports failures the same way: the exception text plus the running
            ' method's name go to Trata_Erros with this form's name. The exception is not
            ' rethrown.
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Values that are not numeric, including empty text, become 0 first, so Format always receives
    ''' a number. With an en-US culture, 1234.5 shows as 1,234.50 and an empty box shows as 0.00.
    ''' Separators follow the current culture. All three fields are reformatted on every call.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlTitulo.Text) Then txt_VlTitulo.Text = 0
            If Not IsNumeric(txt_VlSolicitar_CPF.Text) Then txt_VlSolicitar_CPF.Text = 0
            If Not IsNumeric(txt_VlSolicitar_Sangria.Text) Then txt_VlSolicitar_Sangria.Text = 0

            txt_VlTitulo.Text = Format(txt_VlTitulo.Text, "Standard")
            txt_VlSolicitar_CPF.Text = Format(txt_VlSolicitar_CPF.Text, "Standard")
            txt_VlSolicitar_Sangria.Text = Format(txt_VlSolicitar_Sangria.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--------------------------------------------
    ' Evento FormClosed - Ao fechar o formulário
    '--------------------------------------------
    Private Sub frm_PDV_Impressoras_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only if open (State 1) and its reference is then dropped.
            ' This lets FormClosed run even if loading stopped early.
            If TbStatus.State = 1 Then TbStatus.Close()
            TbStatus = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing


            ' Libera_Form runs last, after both recordsets have been released.
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '**************************************************************************************************
    '* Especificações do Evento FormClosing
    '* Este evento fica ativo quando o Usuário esta finalizando o Form.
    '*
    '* Quando o Usuário finaliza o Form e o Botão Editar. Ou seja, os dados do COD já foram
    '* exibidos em tela, ou CAMPOS chave são Readonly, pois já existem no BD, ele Pergunta se quer 
    '* Salvar, pois pode ter feito alteração dos dados em Tela
    Private Sub frm_PDV_Impressoras_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Resposta As MsgBoxResult
        Try
            ' Only users whose permission row has X_Alterar true get the unsaved-data prompt and
            ' the error check. For everyone else the close goes ahead untouched.
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Resposta = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    If Resposta = vbCancel Then
                        ' Cancel stops the close and skips the error check at the end.
                        e.Cancel = True
                        Exit Sub
                    ElseIf Resposta = vbYes Then
                        ' After saving, the error check below still runs, so errors left on screen
                        ' can still block the close.
                        Call Gravar(0)
                    ElseIf Resposta = vbNo Then
                        ' Clearing the ErrorProvider discards the error icons from the abandoned
                        ' edits, so the check below does not block the close.
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            ' When the MDI parent is closing, the base form is disposed directly
                            ' on the No answer.
                            MyBase.Dispose()
                        End If
                    End If
                End If
                ' This runs whenever X_Alterar is true, even when no edit is in progress. A True
                ' result from Verifica_ErrorProvider cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-----------------------------------------------------------
    ' Evento KeyDown: Ao pressionar qualquer tecla no Formulário
    '-----------------------------------------------------------
    Private Sub frm_PDV_Impressoras_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each branch matches one Cd_ key code. The check e.Shift = 0 means Shift is not held,
        ' since False equals 0. e.Handled is left False, so the key still reaches the focused
        ' control. The toolbar buttons send these same keys.
        Try
            '--------------------------------------------
            ' Tecla: "CTR N"   - Novo Registro)
            '--------------------------------------------'
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                ' Focus moves to the name box only after Novo has reset the form, and only if that
                ' box is enabled.
                If txt_Impressora.Enabled Then txt_Impressora.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then   '1=Ctrl /%=Alt /ctrl = shift
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before searching, a user who may edit and has an edit in progress on a code that
                ' already exists is offered a save. The default answer is No. Choosing No clears
                ' the error icons.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(Me.lbl_Cod.Text, "TBL_PDV_IMPRESSORAS", "CD_IMPRESSORA", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any remaining error icon aborts the search and leaves the current record on
                ' screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome is set before Centra_Pesquisa opens the search form. Localizar then
                ' loads the chosen record, so this order must be kept.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPDV_Impressoras, "frm_PDV_Impressoras", False, False)
                Call Localizar()

                '--------------------------------------------
                ' Tecla: "CTR P"    - Imprimir
                '--------------------------------------------'
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

                '--------------------------------------------
                ' Tecla: "CTR E"    - Edição
                '--------------------------------------------
                '
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved to the name box before Cancelar runs.
                If txt_Impressora.Enabled Then txt_Impressora.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_PDV_IMPRESSORAS", "SEL_PDV_IMPRESSORAS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, where the save prompt and error check run.
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------
    ' Evento KeyPress: Ao pressionar alguma tecla no FORM
    '------------------------------------------------------
    Private Sub frm_PDV_Impressoras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key typed anywhere on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PDV_Impressoras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TabOrdem As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            ' Tab stops are renumbered by the AcrossFirst scheme of TabOrderManager.
            TabOrdem.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ''Carrega Permissões
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            ''Dicas
            Call Dicas_BarraMenu(Me, bar_Menu)

            ''Carrega imagens dos botões
            Call Carrega_Imagens()

            ''CARREGA CONFIGURAÇÕES DE LAYOUT
            Call Carrega_Configuracoes_Formulario(Me)

            ' Cria_TxtFoco runs after the layout settings are loaded.
            Call Cria_TxtFoco(Me)

            ''Cria RecordSet
            TbStatus.ActiveConnection = CnBanco
            ' TbStatus is bound to the shared connection with a client-side cursor before any
            ' other code opens it. A client cursor is what makes RecordCount available after
            ' opening.
            TbStatus.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            'Inicializa Campos
            Call Novo(0)

            ' Decimal-place options are filled after the fields have been reset by Novo(0).
            Call PreencherOpcoesCasasDecimais()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Impressora_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.GotFocus
        ' The hint text is shown when the box gets focus. The last argument is 0 here and 1 for
        ' the branch box.
        Call ComFocus(Me, txt_Impressora, "Nome da Impressora.", 0)
    End Sub

    Private Sub txt_Impressora_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Impressora.LostFocus
        Call SemFocus(Me, txt_Impressora, 1)
    End Sub

    Private Sub txt_Impressora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impressora.KeyPress
        ' Letras returns a replacement for each typed character, and the result overwrites
        ' KeyChar.
        e.KeyChar = CType(Letras(e.KeyChar, False), Char)
    End Sub

    Private Sub txt_Impressora_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Impressora.Validating
        Try

            ' Text equal to txt_DescCampo is not validated, and any existing error icon stays as
            ' it is.
            If txt_Impressora.Text = txt_DescCampo Then Exit Sub

            ' Trim makes a name of only spaces count as empty. e.Cancel is never set here, so
            ' focus may leave while the error icon is shown.
            If Trim(txt_Impressora.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "O Nome da Impressora é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Impressora, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " BOTÕES DA BARRA "

    '--------------------------------------------
    ' Botão Novo
    '--------------------------------------------
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each button only sends its shortcut, wrapped in braces as SendKeys expects, using
            ' the key name from Busca_Descricao_Tecla. The real action runs in the KeyDown
            ' handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--------------------------------------------
    ' Botão Alterar
    '--------------------------------------------
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--------------------------------------------
    ' Botão Excluir
    '--------------------------------------------
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------
    ' Comando Botão Pesquisar
    '-------------------------------------------------
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            ' Only the button path sets frm_Chamou. Pressing the search key directly skips this
            ' assignment.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------
    ' Comando Botão Imprimir
    '-------------------------------------------------
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--------------------------------------------
    ' Botão Gravar
    '--------------------------------------------
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------
    ' Comando Botão Cancelar
    '-------------------------------------------------
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------
    ' Comando Botão Ajuda
    '-------------------------------------------------
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------
    ' Comando Botão Informações sobre as Tabelas
    '-------------------------------------------------
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '-------------------------------------------------
    ' Comando Botão Sair
    '-------------------------------------------------
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub txt_Impressora_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Impressora.TextChanged

    End Sub

    ''' <summary>
    ''' When the form is opened with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded as soon as the form first appears. Other values of
    ''' frm_Nome do nothing here.
    ''' </summary>
    Private Sub frm_PDV_Impressoras_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The character is passed to Numeros as its UTF-16 code. The returned code becomes the
        ' character actually typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the branch search, the same as clicking btn_Filial.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Empty text shows a required-field error and clears the branch name label. Focus is
            ' not held.
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
            ElseIf txt_Filial.Text = txt_DescCampo Then
                ' Text equal to txt_DescCampo skips validation and leaves the label unchanged.
                Exit Sub

            ElseIf IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                ' A fresh client-cursor recordset is opened for each validation, so RecordCount is
                ' reliable, and it is closed before returning.
                Dim TbFilial As New ADODB.Recordset
                Dim LocalSQL As String
                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The lookup is limited to the current Codigo_Empresa. A branch number that
                    ' exists only under another company gives zero rows.
                    LocalSQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFilial, LocalSQL)
                    LocalSQL = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' This is the only case that sets e.Cancel. An unknown branch code keeps
                        ' focus in the box until it is corrected.
                        e.Cancel = True
                    Else
                        ' The first row's DS_FILIAL fills the label, and the error icon is
                        ' cleared.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbFilial = Nothing
            Else
                ' Non-numeric text, such as a pasted word, clears the label and shows the
                ' required-field error without holding focus.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome records this form as the caller before the branch search form opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTitulo_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTitulo.GotFocus
        Call ComFocus(Me, txt_VlTitulo, "Valor de Aquisição.", 0)
    End Sub

    Private Sub txt_VlTitulo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTitulo.KeyPress
        ' NumerosD receives the typed character code and the active control's text. While typing
        ' in this box, the active control is this box, so the filter can take the existing text
        ' into account.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTitulo.LostFocus
        Call SemFocus(Me, txt_VlTitulo, 1)
    End Sub

    Private Sub txt_VlTitulo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo.Validating
        Try
            ' The error icon is cleared only for a number greater than zero. The text is converted
            ' for the comparison. Zero or a negative value leaves any existing icon.
            ' Formata_Campos then reformats all three value fields, not only this one.
            If IsNumeric(txt_VlTitulo.Text) AndAlso txt_VlTitulo.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlSolicitar_CPF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSolicitar_CPF.GotFocus
        Call ComFocus(Me, txt_VlSolicitar_CPF, "Valor Solicitar CPF Consumidor.", 0)
    End Sub

    Private Sub txt_VlSolicitar_CPF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSolicitar_CPF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSolicitar_CPF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSolicitar_CPF.LostFocus
        Call SemFocus(Me, txt_VlSolicitar_CPF, 1)
    End Sub

    Private Sub txt_VlSolicitar_CPF_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlSolicitar_CPF.Validating
        Try
            ' Uses the same rule as the purchase value: only a positive number clears the icon,
            ' and all three value fields are reformatted afterwards.
            If IsNumeric(txt_VlSolicitar_CPF.Text) AndAlso txt_VlSolicitar_CPF.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlSolicitar_CPF, "", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlSolicitar_Sangria_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSolicitar_Sangria.GotFocus
        ' This is the minimum value for requesting a cash withdrawal.
        Call ComFocus(Me, txt_VlSolicitar_Sangria, "Valor Minimo Solicitar Sangria de Caixa.", 0)
    End Sub

    Private Sub txt_VlSolicitar_Sangria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSolicitar_Sangria.KeyPress
        ' Uses the same NumerosD filter as the other two value fields, fed with the active
        ' control's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSolicitar_Sangria_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSolicitar_Sangria.LostFocus
        Call SemFocus(Me, txt_VlSolicitar_Sangria, 1)
    End Sub

End Class
