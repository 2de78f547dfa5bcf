' Edits the keyboard shortcut set stored in TBL_TECLAS_USUARIO for the user whose code is shown in
' frm_Usuarios.lbl_Cod. Load binds one ADO recordset to the shared connection, and Localizar reads
' the user's row into the combo boxes as key descriptions. Alterar unlocks the fields, and Gravar
' writes the combos back as key codes through that same recordset, then calls Localizar to reload.
' Toolbar buttons are turned into their configured keystrokes, so KeyDown is the single dispatcher
' for both mouse and keyboard. Controla_Botoes(4) records a before/after snapshot of the screen
' each time a record is shown as saved.
Imports ADODB

Public Class frm_Usuarios_Teclas
    ''' <summary>
    ''' Shared by Localizar, Gravar and Novo; Localizar leaves it open on the user's row, and Gravar
    ''' reuses it as it stands.
    ''' </summary>
    Dim TbUsuarios_Teclas As New Recordset

    ''' <summary>
    ''' Screen snapshots for the change log. Both start with Length 1, which Controla_Botoes treats
    ''' as "no previous snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' The numbers are positions in frm_Principal.img_Menus, so reordering that list changes these
    ''' icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 1 means a new or blank record, 3 means editing and 4 means saved or loaded. Any
    ''' other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status text repaint before the slower field and log work runs.
            Call Application.DoEvents()
            Select Case Comando
                Case 1 'Novo Registro
                    Call Habilita_Campo(1, Me)
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True

                    ' Shrinking both snapshots back to Length 1 keeps a blank form from being
                    ' logged as a change against the last record shown.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    frm_Principal.ErrorProvider.Clear()
                Case 3 'Alterar Registro Existente
                    Call Habilita_Campo(1, Me)
                    Me.btn_Salvar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True
                Case 4 'Registro Salvo.
                    ' Habilita_Campo gets 2 here, while the editing states pass 1.
                    Call Habilita_Campo(2, Me)
                    Me.btn_Editar.Enabled = True
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' ... Grava LOG
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' This only logs when an earlier snapshot exists. Right after load, Anterior
                    ' has Length 1, so the first Case 4 stores a snapshot without logging. A later
                    ' Case 4, after a save, compares the new screen with that stored snapshot.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_TECLAS_USUARIO", frm_Usuarios.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current snapshot becomes the baseline for the next save.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The keyboard shortcut reaches this even when the button is disabled, so the button's
            ' state is what blocks editing outside the saved state.
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            Else
                Call Controla_Botoes(3)
                If Me.cmb_Novo.Enabled = True Then Me.cmb_Novo.Focus()

                Me.st_Status.Text = "Pronto."
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric user code means a stored record exists, so cancelling reloads it from the
            ' database and drops the unsaved edits. Otherwise the form goes back to the blank
            ' new-record state.
            If IsNumeric(frm_Usuarios.lbl_Cod.Text) Then
                Codigo_Pesquisado = frm_Usuarios.lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando is not read here. Save is blocked unless btn_Salvar is enabled, which holds only in
    ''' states 1 and 3.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim SQL As String
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moving focus makes the control being edited commit its text before the combos are
            ' read below.
            Call SendKeys.Send("{TAB}") 'Para finalizar qq alteracao

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Call Application.DoEvents()
            Call Loading_Inicia(False)

            With TbUsuarios_Teclas
                ' State 0 means closed. This happens when Localizar found no row or Novo closed
                ' the recordset. When Localizar has left the recordset open, the existing row is
                ' updated in place.
                If .State = 0 Then
                    ' CLng throws on a non-numeric user code, so the catch handles that case
                    ' before any SQL is built.
                    SQL = "SELECT CD_USUARIO, CD_ID, CD_NOVO, CD_EDITAR, CD_EXCLUIR, CD_PESQUISAR, CD_IMPRIMIR, CD_SALVAR, CD_CANCELAR, CD_AJUDA,  CD_INFOTAB, CD_SAIR, CD_CAMPO_PESQ FROM DBO.TBL_TECLAS_USUARIO WHERE (CD_USUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & ")"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = ""
                End If

                ' A user with no key row yet gets one.
                If .BOF And .EOF Then .AddNew()

                ' Each combo holds a key description, and Busca_CodTecla turns it back into the
                ' stored code, the reverse of Localizar.
                .Fields("CD_USUARIO").Value = frm_Usuarios.lbl_Cod.Text
                .Fields("CD_NOVO").Value = Busca_CodTecla(Me.cmb_Novo.Text)
                .Fields("CD_EDITAR").Value = Busca_CodTecla(Me.cmb_Alterar.Text)
                .Fields("CD_EXCLUIR").Value = Busca_CodTecla(Me.cmb_Excluir.Text)
                .Fields("CD_PESQUISAR").Value = Busca_CodTecla(Me.cmb_Pesquisar.Text)
                .Fields("CD_IMPRIMIR").Value = Busca_CodTecla(Me.cmb_Imprimir.Text)
                .Fields("CD_SALVAR").Value = Busca_CodTecla(Me.cmb_Salvar.Text)
                .Fields("CD_CANCELAR").Value = Busca_CodTecla(Me.cmb_Cancelar.Text)
                .Fields("CD_AJUDA").Value = Busca_CodTecla(Me.cmb_Ajuda.Text)
                .Fields("CD_INFOTAB").Value = Busca_CodTecla(Me.cmb_Informacao.Text)
                .Fields("CD_SAIR").Value = Busca_CodTecla(Me.cmb_Sair.Text)
                .Fields("CD_CAMPO_PESQ").Value = Busca_CodTecla(Me.cmb_PesqCampo.Text)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Recupera codigo do registro salvo
            Codigo_Pesquisado = frm_Usuarios.lbl_Cod.Text

            ' Localizar reopens the recordset, refreshes the combos with the stored values and
            ' goes to state 4, which also logs the change.
            Call Localizar()

            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' CancelUpdate is tried only when the recordset is open (State 1) and positioned on a
            ' record, so a failure during AddNew or field assignment does not leave a pending
            ' edit.
            If TbUsuarios_Teclas.State = 1 AndAlso Not TbUsuarios_Teclas.BOF AndAlso Not TbUsuarios_Teclas.EOF Then TbUsuarios_Teclas.CancelUpdate()
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row for Codigo_Pesquisado. A value of 0 means there is nothing to look up.
    ''' </summary>
    Private Sub Localizar()
        Dim SQL As String
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Call Application.DoEvents()
            Call Loading_Inicia(False)

            With TbUsuarios_Teclas
                ' The recordset is closed first because Gravar may have left it open on the
                ' previous query.
                If .State = 1 Then .Close()

                SQL = "SELECT CD_USUARIO, CD_ID, CD_NOVO, CD_EDITAR, CD_EXCLUIR, CD_PESQUISAR, CD_IMPRIMIR, CD_SALVAR, CD_CANCELAR, CD_AJUDA,  CD_INFOTAB, CD_SAIR, CD_CAMPO_PESQ FROM DBO.TBL_TECLAS_USUARIO WHERE (CD_USUARIO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Resetting the global right after opening stops a later Localizar or Shown event
                ' from reusing the same code.
                Codigo_Pesquisado = 0
                SQL = ""
                ' When the user has no key row, the method stops before Controla_Botoes(4), so the
                ' buttons and fields stay in their current state. The recordset stays open and
                ' empty, which lets Gravar add a row with AddNew.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    ' Each stored key code is shown as its description through
                    ' Busca_Descricao_Tecla, the counterpart of Busca_CodTecla in Gravar.
                    Me.cmb_Novo.Text = Busca_Descricao_Tecla(.Fields("CD_NOVO").Value)
                    Me.cmb_Alterar.Text = Busca_Descricao_Tecla(.Fields("CD_EDITAR").Value)
                    Me.cmb_Excluir.Text = Busca_Descricao_Tecla(.Fields("CD_EXCLUIR").Value)
                    Me.cmb_Pesquisar.Text = Busca_Descricao_Tecla(.Fields("CD_PESQUISAR").Value)
                    Me.cmb_Imprimir.Text = Busca_Descricao_Tecla(.Fields("CD_IMPRIMIR").Value)
                    Me.cmb_Salvar.Text = Busca_Descricao_Tecla(.Fields("CD_SALVAR").Value)
                    Me.cmb_Cancelar.Text = Busca_Descricao_Tecla(.Fields("CD_CANCELAR").Value)
                    Me.cmb_Ajuda.Text = Busca_Descricao_Tecla(.Fields("CD_AJUDA").Value)
                    Me.cmb_Informacao.Text = Busca_Descricao_Tecla(.Fields("CD_INFOTAB").Value)
                    Me.cmb_Sair.Text = Busca_Descricao_Tecla(.Fields("CD_SAIR").Value)
                    Me.cmb_PesqCampo.Text = Busca_Descricao_Tecla(.Fields("CD_CAMPO_PESQ").Value)
                End If
            End With
            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 offers to save first, but only when editing is in progress, which is signalled by
    ''' btn_Editar being disabled. Comando 2 closes the recordset so that the next Gravar reopens
    ''' it. Every path then clears the screen and goes to state 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Call Application.DoEvents()

            'Para salvar e dar um novo
            'Avalia se vai Salvar ou Continuar(Ao Cancelar)
            If Comando = 0 Then
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            ElseIf Comando = 2 Then 'Cancelar
                If Me.TbUsuarios_Teclas.State = 1 Then Me.TbUsuarios_Teclas.Close()
            End If

            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            Me.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Teclas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 means open. Closing before releasing the reference frees the cursor and its
            ' pessimistic locks on the table.
            If Me.TbUsuarios_Teclas.State = 1 Then Me.TbUsuarios_Teclas.Close()
            Me.TbUsuarios_Teclas = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Teclas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut compares the pressed key with the user's configured code in Cd_* and
            ' fires only when Shift is not held. Setting e.Handled to False leaves the key
            ' available to the focused control as well.
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved to the first combo before the reload, so it does not stay on a
                ' control whose contents are about to be replaced.
                If Me.cmb_Novo.Enabled = True Then Me.cmb_Novo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TECLAS_USUARIO", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Teclas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press and the form itself.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Teclas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" 'Chamou a Rotina através do Cadastro
                    ' Runs only when Codigo_Pesquisado is still positive. Localizar, called from
                    ' Load, sets it to 0 once its query opens.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Usuarios_Teclas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The order matters: menu hints, icons and form settings come first, then the focus
            ' helper, and the recordset must be configured before Localizar uses it.
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            'Carrega configurações personalizadas de cada Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            'Cria TextBox auxiliar para ganho de foco
            Call Cria_TxtFoco(Me)

            With TbUsuarios_Teclas
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives an accurate RecordCount, and Localizar depends on
                ' that to detect a user with no key row.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Recupera codigo do registro salvo
            Codigo_Pesquisado = frm_Usuarios.lbl_Cod.Text

            Call Localizar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' The click is replayed as the user's configured key, so KeyDown applies the same
            ' rules as the keyboard. This relies on Busca_Descricao_Tecla returning a name that
            ' SendKeys accepts inside braces.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history is opened only for a numeric user code, meaning a stored user exists.
        ' frm_Nome is set to this form's name before Centra_Pesquisa opens frm_PesqLog_Alteracoes.
        If IsNumeric(frm_Usuarios.lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
