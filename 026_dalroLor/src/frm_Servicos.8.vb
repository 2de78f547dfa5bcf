' Event handlers for a single-record editing form that stores its data in TBL_MATERIAIS through
' the TbServicos recordset, with the user's rights read into TbPermissoes. Toolbar clicks send the
' configured shortcut key with SendKeys, so a click and a keypress meet in frm_Servicos_KeyDown,
' which dispatches to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar and the other actions.
' Field handlers pair ComFocus and SemFocus and validate into the shared
' frm_Principal.ErrorProvider; Verifica_ErrorProvider then decides whether a search or a close may
' go ahead. Global state links this form to others: frm_Nome, frm_Chamou, frm_Detalhamento,
' Codigo_Pesquisado and txt_DescCampo. Load must run before the key and closing handlers, because
' they read X_ALTERAR from TbPermissoes.
Imports System.ComponentModel

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Releases the form's two recordsets and then calls Libera_Form; each recordset is set to
    ''' Nothing whether or not it was open.
    ''' </summary>
    Private Sub frm_Servicos_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADO's open state, and Close is only called then, because closing a
            ' recordset that isn't open raises an error.
            If TbServicos.State = 1 Then
                TbServicos.Close()
            End If

            TbServicos = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            ' Every handler in this form reports errors this way: the exception text plus the
            ' current method's name from reflection, so the log shows which event failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Select Case True takes the first case whose condition holds: the key must equal one of the
    ''' configured Cd_ codes with Shift up. Shift plus that key, or any other key, matches no case
    ''' and does nothing here.
    ''' </summary>
    Private Sub frm_Servicos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case True

                Case e.KeyCode = Cd_Novo And e.Shift = False

                    ' Handled stays False in every case, so the key still reaches the focused
                    ' control after the action runs.
                    e.Handled = False
                    Novo(0)

                    If txt_Codigo.Enabled Then
                        txt_Codigo.Focus()
                    End If

                Case e.KeyCode = Cd_Salvar And e.Shift = False

                    e.Handled = False
                    Gravar(0)

                Case e.KeyCode = Cd_Pesquisar And e.Shift = False

                    e.Handled = False

                    ' Before searching, a pending record may be saved. A disabled Editar button is
                    ' taken as the record being open for change. The prompt appears only when the
                    ' user holds X_ALTERAR, Verifica_Localizar on TBL_MATERIAIS/CD_MATERIAL
                    ' accepts the code box text, and ObterPermitirCodigoIdentificacaoDuplicado
                    ' returns true.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS", "CD_MATERIAL", 0) Then
                                If ObterPermitirCodigoIdentificacaoDuplicado() Then
                                    ' DefaultButton2 makes No the default answer, so pressing
                                    ' Enter on the prompt does not save.
                                    If MsgBox("Salvar Registro?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or
                                          MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        Gravar(0)
                                    Else
                                        ' Declining the save clears the shared error provider, so
                                        ' errors left on the abandoned record don't stop the
                                        ' search below.
                                        frm_Principal.ErrorProvider.Clear()
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Any error still on the provider, for example one left by a Gravar that
                    ' failed validation, cancels the search.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                        Exit Sub
                    End If

                    ' frm_Nome is global and also read by frm_Servicos_Shown, which expects
                    ' "CHAMOU_CADASTRO" when this form was opened from another screen.
                    frm_Nome = Me.Name

                    Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

                    ' When the identification box holds exactly the text in txt_DescCampo, the
                    ' variable is blanked before Localizar. Later Validating handlers that compare
                    ' a box to txt_DescCampo then compare it to an empty string.
                    If txt_CodIdentificacao.Enabled Then
                        If txt_CodIdentificacao.Text = txt_DescCampo Then
                            txt_DescCampo = ""
                        End If
                    End If

                    Localizar()

                Case e.KeyCode = Cd_Imprimir And e.Shift = False

                    e.Handled = False
                    Relatorio()

                Case e.KeyCode = Cd_Editar And e.Shift = False

                    e.Handled = False
                    Alterar()

                Case e.KeyCode = Cd_Excluir And e.Shift = False

                    e.Handled = False
                    Excluir()

                Case e.KeyCode = Cd_Cancelar And e.Shift = False

                    e.Handled = False
                    If txt_Codigo.Enabled Then
                        txt_Codigo.Focus()
                    End If
                    ' Focus moves to the code box before Cancelar runs, not after.
                    Cancelar()

                Case e.KeyCode = Cd_InfoTab And e.Shift = False

                    e.Handled = False
                    Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS")

                Case e.KeyCode = Cd_Sair And e.Shift = False

                    e.Handled = False
                    ' Close raises frm_Servicos_FormClosing, which may ask to save or cancel the
                    ' close.
                    Close()

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Servicos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Every key press on the form goes through Enter_Tab before the field-level KeyPress
            ' handlers below.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.GotFocus
        Try

            ' Each field calls ComFocus when it gains focus and SemFocus when it loses it. The
            ' text is the hint for the field. The last argument is 0 here and 1 for the sub-group
            ' box; it is passed on as is.
            ComFocus(Me, txt_Servico, "Nome do Serviço.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress

        ' Letras may replace each typed character, and the returned character is what the box
        ' receives.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Servico.LostFocus
        Try

            SemFocus(Me, txt_Servico, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating
        Try

            ' Validation is skipped when the box text equals the shared txt_DescCampo, so the
            ' error state is neither set nor cleared in that case.
            If txt_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Trim makes a name of only spaces count as empty. Passing an empty message in the
            ' Else branch clears any earlier error on the box.
            If Trim(txt_Servico.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nome do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla gives the key name for the code, and the braces make it a
            ' SendKeys key token. If it returned F2, "{F2}" would be sent and handled by
            ' frm_Servicos_KeyDown like a real keypress. The buttons below follow the same
            ' pattern.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' frm_Chamou is set before the search key is sent; frm_Servicos_Shown later copies it
            ' into frm_Detalhamento.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once, after the form is first shown. Only when frm_Nome is "CHAMOU_CADASTRO" does it
    ''' set frm_Detalhamento from frm_Chamou, and then it loads a record only for a
    ''' Codigo_Pesquisado above zero. Any other frm_Nome, or a code of zero, leaves the blank record
    ''' that Load prepared.
    ''' </summary>
    Private Sub frm_Servicos_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou

                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If

            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Servicos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The tab-order manager is built outside the Try, so an error in its constructor is not
        ' caught by this handler's Trata_Erros.
        Dim _tabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            With _tabOrder
                Dim _tabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.DownFirst
                .SetTabOrder(_tabScheme)
            End With

            ' TbPermissoes must be filled here, before the KeyDown and FormClosing handlers read
            ' its X_ALTERAR field.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' TbServicos gets its connection and a client-side cursor before any query opens it;
            ' with ADO a client cursor gives a usable RecordCount.
            TbServicos.ActiveConnection = ConexaoBd.CnBanco
            TbServicos.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Carrega_Configuracoes_Filial()

            ' The form ends its load in the new-record state from Novo(0), after the filial
            ' settings are loaded.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run only when the user holds X_Alterar; without that right the form closes with
    ''' no prompt. If a record is open for change, a Yes/No/Cancel prompt appears with Cancel as the
    ''' default button.
    ''' </summary>
    Private Sub frm_Servicos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    If ObterPermitirCodigoIdentificacaoDuplicado() Then
                        Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel Or
                                         MsgBoxStyle.Question, My.Application.Info.Title)

                            Case MsgBoxResult.Yes
                                ' After Gravar the close is not yet allowed: the ErrorProvider
                                ' check below keeps the form open if the save left validation
                                ' errors.
                                Gravar(0)

                            Case MsgBoxResult.No
                                frm_Principal.ErrorProvider.Clear()

                                ' When the MDI parent itself is closing, the form is disposed at
                                ' once after the user declines to save.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    MyBase.Dispose()
                                End If

                            Case MsgBoxResult.Cancel
                                ' Cancel stops the close and skips the error check below.
                                e.Cancel = True
                                Exit Sub
                        End Select
                    End If
                End If

                ' Reached after Yes or No, or with no prompt when the record is not open for
                ' change; any error still on the provider cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As System.EventArgs) Handles btn_SubGrupo.Click
        Try

            ' Sets the global caller name before the sub-group search form opens, as the main
            ' search does.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        Try

            ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Try

            SemFocus(Me, txt_SubGrupo, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        ' The character is turned into its code for Numeros, and the result is turned back into a
        ' character, so Numeros chooses what the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try

            ' The Cd_Campo_Pesq key opens the same sub-group search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try

            ' The empty check comes before the txt_DescCampo check, so an empty box always gets
            ' the required error and a cleared description label.
            If txt_SubGrupo.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_SubGrupo.Text = ""
                Exit Sub
            End If

            If txt_SubGrupo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only text that IsNumeric accepts is built into the query, because the code is joined
            ' into the SQL without quotes.
            If IsNumeric(txt_SubGrupo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."

                ' DoEvents lets the status-bar text paint before the query runs.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                    SQL = String.Empty

                    ' The client-side cursor makes RecordCount usable here. Zero rows sets an
                    ' error and e.Cancel, which keeps focus in the box until a valid code is typed
                    ' or found through the search.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' On a match the label shows the sub-group description and the error is
                        ' cleared.
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released after either outcome of the lookup.
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text is treated like an empty code, but e.Cancel is not set, so
                ' focus may still leave the box.
                lbl_SubGrupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ISS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_ISS.GotFocus

        ComFocus(Me, txt_ISS, "Percentual de ISS.", 0)
    End Sub

    Private Sub txt_ISS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ISS.KeyPress

        ' NumerosD gets the key code and the text already in the active control, which is this box
        ' while it has focus, so its choice can depend on what has been typed so far.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_ISS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_ISS.LostFocus

        SemFocus(Me, txt_ISS, 1)
    End Sub

    Private Sub txt_ISS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ISS.Validating
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vl_Minimo_Ret_INSS.GotFocus
        ComFocus(Me, txt_Vl_Minimo_Ret_INSS, "Valor Minimo Retenção de INSS PJ.", 0)
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_INSS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vl_Minimo_Ret_INSS.LostFocus
        SemFocus(Me, txt_Vl_Minimo_Ret_INSS, 1)
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_Ret_INSS.Validating
        Try
            ' The skip on txt_DescCampo matches the other Validating handlers. Formata_Campos
            ' takes no argument, so each value box that validates triggers the same form-wide
            ' formatting.
            If txt_Vl_Minimo_Ret_INSS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_PF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vl_Minimo_Ret_INSS_PF.GotFocus
        ComFocus(Me, txt_Vl_Minimo_Ret_INSS_PF, "Valor Minimo Retenção de INSS PF.", 0)
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_PF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_Minimo_Ret_INSS_PF.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_PF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vl_Minimo_Ret_INSS_PF.LostFocus
        SemFocus(Me, txt_Vl_Minimo_Ret_INSS_PF, 1)
    End Sub

    Private Sub txt_Vl_Minimo_Ret_INSS_PF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Minimo_Ret_INSS_PF.Validating
        Try
            ' Same rule as the PJ minimum: nothing is formatted while the box text equals
            ' txt_DescCampo.
            If txt_Vl_Minimo_Ret_INSS_PF.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlVenda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlVenda.GotFocus

        ComFocus(Me, txt_VlVenda, "Valor de Venda.", 0)
    End Sub

    Private Sub txt_VlVenda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlVenda.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlVenda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlVenda.LostFocus

        SemFocus(Me, txt_VlVenda, 1)
    End Sub

    Private Sub txt_VlVenda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlVenda.Validating
        Try
            ' The sale value box follows the same skip-then-format rule as the INSS boxes.
            If txt_VlVenda.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlVenda_Minimo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlVenda_Minimo.GotFocus

        ' The minimum sale value box uses the same focus, key filter and blur helpers as the sale
        ' value box.
        ComFocus(Me, txt_VlVenda_Minimo, "Valor Minimo para Venda.", 0)
    End Sub

    Private Sub txt_VlVenda_Minimo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlVenda_Minimo.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlVenda_Minimo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlVenda_Minimo.LostFocus
        SemFocus(Me, txt_VlVenda_Minimo, 1)
    End Sub
End Class
