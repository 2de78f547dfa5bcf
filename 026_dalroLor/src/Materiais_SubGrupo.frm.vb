' Maintains material sub-group records through ADODB recordsets on the shared connection CnBanco.
' Toolbar buttons do not act directly: each one sends the keystroke bound to its command code
' through SendKeys, so the form's KeyDown handler is the single dispatcher for new, save, search,
' print, edit, delete, cancel, table info and exit. Load fills TbPermissoes before anything else,
' because closing and searching later read its X_Alterar field. A disabled Edit button is how the
' form tells that a record is open for editing, and that state triggers the save prompts. Field
' checks report through the main form's shared ErrorProvider, and a True result from
' Verifica_ErrorProvider on it blocks closing and searching.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created at declaration. Load gives it the connection and a client-side cursor, and Novo(2)
    ''' closes it when it is open.
    ''' </summary>
    Private TbSubGrupo As New ADODB.Recordset
    ''' <summary>
    ''' Load passes this to Get_Permissao_Usuario as its first step. FormClosing and the search key
    ''' read its X_Alterar field, and FormClosed closes it.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Set only in Shown, from frm_Chamou, when the form is opened with frm_Nome equal to
    ''' "CHAMOU_CADASTRO".
    ''' </summary>
    Private frm_Detalhamento As String

    '# NOVO REGISTRO
    Private Sub Novo(ByVal Comando As Byte)
        ' Comando chooses the path. With 0 the command is ignored while New is disabled, and an
        ' open edit gets a save prompt first. With 2 the sub-group recordset is closed. Every
        ' value then continues to Type_Cast and Controla_Botoes(1).
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint the waiting message before the work starts.
            Application.DoEvents()

            'Salva Registro Anterior
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Edit button means a record is currently being edited, so the changes
                ' would be lost without this prompt.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            ' State 1 is adStateOpen. Closing an ADODB recordset that is not open raises an error,
            ' so the state check is needed.
            If Comando = 2 Then If TbSubGrupo.State = 1 Then TbSubGrupo.Close()

            Call Type_Cast(Me)

            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler here sends errors to Trata_Erros with the message and, taken by
            ' reflection, the name of the failing method.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes three numeric text boxes. Text that is not numeric becomes 0 first. The margin
    ''' then takes the named "Standard" format, and the two profit fields are converted with CDbl
    ''' and shown with five decimals and thousands grouping. For example, 1234.5 becomes
    ''' "1,234.50000", with separators following the current culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            ' These IsNumeric guards stop the CDbl calls below from throwing on empty or text
            ' input.
            If Not IsNumeric(txt_VlMargem_Minima.Text) Then txt_VlMargem_Minima.Text = 0
            If Not IsNumeric(txt_Lucro_Estimado.Text) Then txt_Lucro_Estimado.Text = 0
            If Not IsNumeric(txt_Lucro_Minimo_Estimado.Text) Then txt_Lucro_Minimo_Estimado.Text = 0

            txt_VlMargem_Minima.Text = Format(txt_VlMargem_Minima.Text, "Standard")
            txt_Lucro_Estimado.Text = Format(CDbl(txt_Lucro_Estimado.Text), "#,#####0.00000")
            txt_Lucro_Minimo_Estimado.Text = Format(CDbl(txt_Lucro_Minimo_Estimado.Text), "#,#####0.00000")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only when open (State 1), because ADODB rejects Close on a
            ' closed recordset. The references are cleared before Libera_Form runs.
            If TbSubGrupo.State = 1 Then TbSubGrupo.Close()
            TbSubGrupo = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Unsaved-change handling applies only when the permission row allows changes
            ' (X_Alterar True).
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter neither saves nor
                    ' discards the record.
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes : Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the child disposes itself after the
                            ' user discards the changes.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        ' Cancel keeps the form open and skips the ErrorProvider check below.
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                    End Select
                End If
                ' After Yes or No, closing is still blocked when Verifica_ErrorProvider returns
                ' True, for example when Gravar left validation errors. The No path clears the
                ' provider first, so stale errors do not block a discard.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single command dispatcher, reached by shortcut keys and by toolbar clicks through SendKeys.
    ''' Each branch requires Shift to be up, sets Handled to False and exits, so one key press runs
    ''' at most one command.
    ''' </summary>
    Private Sub frm_Materiais_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                ' Focus goes to the code field so the new record can be typed right away.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before searching, if an edit is open and Verifica_Localizar returns True for the
                ' current code in TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO, the user is asked to save.
                ' Declining clears the provider, so the error check below does not stop the
                ' search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Any pending field error cancels the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' The global frm_Nome carries this form's name into the search form. Localizar is
                ' then called after Centra_Pesquisa returns.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the code field before Cancelar runs.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_SUBGRUPO", "SEL_MATERIAIS_SUBGRUPO")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, so the exit key also goes through the unsaved-changes
                ' prompt.
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form is handed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Materiais_SubGrupo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions must be loaded first, because FormClosing and the search branch of
            ' KeyDown read TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' The connection and client-side cursor are set once here. A client cursor makes
            ' RecordCount return the real row count.
            TbSubGrupo.ActiveConnection = CnBanco
            TbSubGrupo.CursorLocation = CursorLocationEnum.adUseClient

            ' Starts the form in new-record mode through the interactive path (Comando 0).
            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txT_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        Try
            ' ComFocus receives this field's hint text, "Nome do Sub-Grupo.", when the field gains
            ' focus.
            Call ComFocus(Me, txt_SubGrupo, "Nome do Sub-Grupo.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txT_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Letras is passed the typed character with False, and its return value replaces the key
        ' that was pressed.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txT_SubGrupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            ' A blank or whitespace-only name sets the error. Otherwise an empty message clears
            ' it. e.Cancel is never set, so focus can still leave the field.
            If Trim(txt_SubGrupo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "O Nome do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key name in braces. For example, if Busca_Descricao_Tecla returns "F2",
            ' the string sent is "{F2}", so clicks follow the same KeyDown path as shortcuts.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is recorded before the search key is sent. Shown copies this global when
            ' the form is opened with "CHAMOU_CADASTRO".
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txT_SubGrupo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.TextChanged

    End Sub

    Private Sub frm_Materiais_SubGrupo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Shown runs after Load, so Novo(0) has already run. When frm_Nome is
            ' "CHAMOU_CADASTRO", the caller is remembered and a positive Codigo_Pesquisado is
            ' loaded through Localizar.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Chamou
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txT_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The key's character code goes through Numeros, and the code it returns replaces the
        ' typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same group search as the button next to the field.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Grupo_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            ' A numeric code is looked up among active groups. A missing or inactive group sets
            ' the error and cancels validation, so focus stays in the field.
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim rst As New ADODB.Recordset
                Dim rst_SQL As String
                With rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code goes into the SQL as a number through CLng. "12" gives WHERE
                    ' CD_GRUPO = 12 AND (X_ATIVO = 1), and "12.7" would round to 13.
                    rst_SQL = "SELECT " & _
                              "CD_GRUPO, " & _
                              "DS_GRUPO " & _
                              "FROM " & _
                              "DBO.TBL_MATERIAIS_GRUPO " & _
                              "WHERE CD_GRUPO = " & CLng(txt_Grupo.Text) & " AND " & _
                              "(X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, rst_SQL)
                    rst_SQL = ""

                    ' RecordCount is reliable here because the cursor is client-side. On a match,
                    ' the group description fills lbl_Grupo and the error is cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The lookup recordset is opened, closed and released on every validation, so
                    ' it never stays open between checks.
                    .Close()
                End With
                rst = Nothing
            Else
                ' Non-numeric or empty input clears the description and sets the error without
                ' cancelling, so focus can still move on.
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Código do Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome holds this form's name while the group search is shown through
            ' Centra_Pesquisa.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub btn_CME_FUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_FUF.Click
        Try
            ' The two CME buttons differ only in this suffix, so frm_Nome is what tells them apart
            ' when the shared frm_PesqCME search opens.
            frm_Nome = Me.Name & "_CME_FUF"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_DUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_DUF.Click
        Try
            frm_Nome = Me.Name & "_CME_DUF"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_FUF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_FUF.GotFocus
        Call ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)
    End Sub

    Private Sub txt_CME_FUF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME_FUF.LostFocus
        Call SemFocus(Me, txt_CME_FUF, 1)
    End Sub

    Private Sub txt_CME_FUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_FUF.KeyDown
        ' The Cd_Campo_Pesq key acts like a click on the CME search button for the outside-UF
        ' field.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_CME_FUF_Click(sender, e)
    End Sub

    Private Sub txt_CME_FUF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_FUF.KeyPress
        ' This field filters keys the same way as the group code field: the character code goes
        ' through Numeros and the returned code replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
