' Runs a Windows Forms data-entry screen for vehicle records linked to a transporter, read through
' ADO recordsets on the shared connection CnBanco. The toolbar buttons do no work themselves: each
' one sends its shortcut key, so every action passes through the form's KeyDown handler, which
' calls Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio. Field handlers check
' input during Validating and report problems through the main form's ErrorProvider, and closing
' or searching is refused while that provider still holds errors. Load must run first: it fills
' TbPermissoes, whose X_Alterar flag later decides whether the unsaved-record prompts appear, and
' it binds TbVeiculos before the first Novo(0). The shared globals frm_Nome, frm_Chamou and
' Codigo_Pesquisado carry context between this form and the search forms.
Imports ADODB

Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

#Region "FUNÇÕES E ROTINAS"
    ''' <summary>
    ''' Turns the four numeric text boxes into display text, so the values always show in the same
    ''' layout.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            ' DoEvents lets the status bar repaint before the work starts, so the message is
            ' visible.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any text that IsNumeric rejects, empty text included, is replaced by 0 first, so the
            ' Standard format below always gets a number. For example, "abc" in the mileage box
            ' becomes 0 and then reads 0.00.
            If Not IsNumeric(txt_Quilometragem.Text) Then txt_Quilometragem.Text = 0
            If Not IsNumeric(txt_NrPeso_Bruto.Text) Then txt_NrPeso_Bruto.Text = 0
            If Not IsNumeric(txt_Vl_Aquisicao.Text) Then txt_Vl_Aquisicao.Text = 0
            If Not IsNumeric(txt_TaraVeiculo.Text) Then txt_TaraVeiculo.Text = 0

            ' "Standard" adds thousands separators and two decimals using the current culture.
            ' With comma grouping and a dot decimal, 1234.5 reads 1,234.50.
            txt_TaraVeiculo.Text = Format(txt_TaraVeiculo.Text, "Standard")
            txt_Quilometragem.Text = Format(txt_Quilometragem.Text, "Standard")
            txt_NrPeso_Bruto.Text = Format(txt_NrPeso_Bruto.Text, "Standard")
            txt_Vl_Aquisicao.Text = Format(txt_Vl_Aquisicao.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are reported through Trata_Erros together with the method and form name and
            ' are not rethrown, so a failed format leaves the status text unchanged.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DE FORMULÁRIO"

    ''' <summary>
    ''' Releases the two form-level recordsets once the form is gone, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Transportador_Veiculos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is ADO's adStateOpen. The check is needed because calling Close on a
            ' recordset that is not open raises an error, and that error would skip the cleanup
            ' that follows.
            If TbVeiculos.State = 1 Then TbVeiculos.Close()
            TbVeiculos = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The unsaved-record prompt appears only for users whose permission row has X_Alterar set.
    ''' Without that permission the form closes with no check.
    ''' </summary>
    Private Sub frm_Transportador_Veiculos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' The code treats a disabled Edit button as a sign that a record is open for
                ' editing and not yet saved.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & _
                                       "Salvar Registro?", _
                                       MsgBoxStyle.AbortRetryIgnore Or _
                                       MsgBoxStyle.DefaultButton3 Or _
                                       MsgBoxStyle.Question Or _
                                       MsgBoxStyle.OkCancel, _
                                       My.Application.Info.Title)
                        ' Cancel keeps the form open and returns at once, so the ErrorProvider
                        ' check below does not run.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes saves through Gravar(0). The ErrorProvider check below then
                            ' decides whether the close goes ahead, so a save that leaves field
                            ' errors keeps the form open.
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, No disposes this child directly
                            ' after clearing the errors.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' Closing is cancelled whenever Verifica_ErrorProvider reports errors still
                ' flagged on this form. This also covers the case where the record was not being
                ' edited.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's actions. The toolbar buttons reach it through SendKeys, so
    ''' a change to any action's behaviour belongs here, not in the button handlers.
    ''' </summary>
    Private Sub frm_Transportador_Veiculos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each branch acts only when Shift is not held. Shift together with the same key falls
            ' through and does nothing.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                ' Focus moves to the transporter box only when Novo has left it enabled. Focusing
                ' a disabled control would have no effect.
                If txt_Transportador.Enabled = True Then txt_Transportador.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                'Verificar se Foi Alterado... 
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' The save prompt appears only while a record is being edited and
                    ' Verifica_Localizar confirms that the current code in lbl_Cod already exists
                    ' in TBL_ENTIDADES_VEICULOS.
                    If btn_Editar.Enabled = False _
                        AndAlso Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_VEICULOS", "CD_VEICULO", 0) = True Then
                        If MsgBox("Salvar Registro?", _
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                                  My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        Else
                            ' Declining the save drops the pending field errors, so the
                            ' ErrorProvider check below does not block the search.
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                ' If saving left errors, or the user kept them, the search is abandoned and the
                ' record stays on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome is set before the search form opens, and Localizar runs after
                ' Centra_Pesquisa returns.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
                Localizar()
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
                ' The transporter box gets focus before Cancelar runs.
                If txt_Transportador.Enabled = True Then txt_Transportador.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table name and the SEL_ENTIDADES_VEICULOS name to
                ' Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_ENTIDADES_VEICULOS", "SEL_ENTIDADES_VEICULOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, so the unsaved-record prompt and the error check still
                ' apply to this shortcut.
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes to Enter_Tab along with its event arguments.
    ''' </summary>
    Private Sub frm_Transportador_Veiculos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Transportador_Veiculos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions must load first, because FormClosing and KeyDown read TbPermissoes
            ' fields and would fail if it were still empty.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' The client-side cursor is set before any query runs. With adUseClient, ADO reports a
            ' real RecordCount, which the lookups here depend on.
            TbVeiculos.ActiveConnection = CnBanco
            TbVeiculos.CursorLocation = CursorLocationEnum.adUseClient

            ' Novo(0) runs only after the recordset is bound, because it is the first action on
            ' the data.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the form is visible. When frm_Nome holds "CHAMOU_CADASTRO", another form opened
    ''' this one and the context it passed is picked up here.
    ''' </summary>
    Private Sub frm_Transportador_Veiculos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    ' A Codigo_Pesquisado of zero or below loads nothing, and the form stays in
                    ' the state Novo left it.
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DE VEICULO"
    Private Sub txt_Veiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.GotFocus
        ComFocus(Me, txt_Veiculo, "Nome do Veículo.", 0)
    End Sub

    Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' Every character typed in the vehicle name goes through Letras, which can replace it
        ' before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' The name is required. Empty or whitespace-only text shows the error icon, and any other text
    ''' clears it.
    ''' </summary>
    Private Sub txt_Veiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely and leaves any existing icon
            ' as it was.
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Veiculo.Text) = "" Then
                ' e.Cancel is not set, so focus can still leave the field. The flagged error then
                ' blocks closing and searching through Verifica_ErrorProvider.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "O Nome do Veículo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Veiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.LostFocus
        Try
            SemFocus(Me, txt_Veiculo, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DE BOTÕES"
    ''' <summary>
    ''' Each button sends its shortcut key, written in braces as SendKeys expects for a named key,
    ''' so the action runs through the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent. Shown later copies it into
            ' frm_Detalhamento when this form is reopened from a search.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' This sends the Cd_Ajuda shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DE MOTORISTA"
    Private Sub txt_Motorista_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motorista.GotFocus
        ' Unlike the vehicle name, which passes 0, the other fields pass 1 as the last argument to
        ' ComFocus.
        ComFocus(Me, txt_Motorista, "Nome do Motorista.", 1)
    End Sub

    Private Sub txt_Motorista_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Motorista.LostFocus
        SemFocus(Me, txt_Motorista, 1)
    End Sub

    Private Sub txt_Motorista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Motorista.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "EVENTOS DE PLACA"
    Private Sub txt_Placa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Placa.GotFocus
        ComFocus(Me, txt_Placa, "Número da Placa.", 1)
    End Sub

    Private Sub txt_Placa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Placa.LostFocus
        SemFocus(Me, txt_Placa, 1)
    End Sub

    Private Sub txt_Placa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Placa.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "EVENTOS REBOQUE"
    Private Sub txt_Placa_Reboque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Placa_Reboque.GotFocus
        Try
            ComFocus(Me, txt_Placa_Reboque, "Número da Placa do Reboque.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Placa_Reboque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Placa_Reboque.LostFocus
        Try
            SemFocus(Me, txt_Placa_Reboque, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Placa_Reboque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Placa_Reboque.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
#End Region

#Region "EVENTOS ANTT"
    Private Sub txt_ANTT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ANTT.GotFocus
        Try
            ComFocus(Me, txt_ANTT, "Número de Registro na ANTT.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ANTT_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ANTT.LostFocus
        Try
            SemFocus(Me, txt_ANTT, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ANTT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ANTT.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_ANTT_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_ANTT.Validating
    End Sub
#End Region

#Region "EVENTOS TRANSPORTADOR"
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        SemFocus(Me, txt_Transportador, 1)
    End Sub

    ''' <summary>
    ''' The search-field key opens the same transporter search as the button next to the field.
    ''' </summary>
    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' The typed character is turned into its integer code, passed through Numeros, and turned
        ' back into a character, so Numeros decides what finally reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed code among entities flagged X_TRANSPORTADOR = 1 and limited by
    ''' Get_Filtro_Entidade_Filial. The transporter name is shown only when that row exists.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            ' Non-numeric text, including an empty box, skips the query and clears both the label
            ' and the error icon.
            If IsNumeric(txt_Transportador.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim TbTransportador As New ADODB.Recordset
                Dim SQL As String

                With TbTransportador
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed code is placed straight into the SQL text. IsNumeric above means
                    ' only numeric text gets here.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text _
                        & " AND X_TRANSPORTADOR = 1" _
                        & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTransportador, SQL)
                    SQL = String.Empty

                    ' No match sets the error and e.Cancel, so focus stays in the box. For
                    ' example, a code that belongs to an entity not marked as a transporter fails
                    ' here.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The lookup recordset is closed and released after each validation, so no
                    ' cursor stays open between lookups.
                    .Close()
                    TbTransportador = Nothing
                End With
            Else
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            frm_Nome = Me.Name
            ' Records this form's name in frm_Nome and then opens the entity search.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DE ESTADO / UF VEICULO"
    Private Sub txt_UFVeiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFVeiculo.GotFocus
        ComFocus(Me, txt_UFVeiculo, "Código do Estado / UF do Veiculo.", 1)
    End Sub

    Private Sub txt_UFVeiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UFVeiculo.LostFocus
        SemFocus(Me, txt_UFVeiculo, 1)
    End Sub

    ''' <summary>
    ''' Opens the state search through btn_UFVeiculo_Click, just as the transporter box does with
    ''' its own search key.
    ''' </summary>
    Private Sub txt_UFVeiculo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UFVeiculo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_UFVeiculo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UFVeiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UFVeiculo.KeyPress
        ' State codes use the same Numeros filter as the transporter code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region
End Class
