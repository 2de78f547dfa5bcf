' A Windows Forms screen that creates, edits, deletes, prints and looks up warranty type records.
' It writes to TBL_MATERIAIS_TIPO_GARANTIA through an ADODB recordset and reads back through the
' SEL_MATERIAIS_TIPO_GARANTIA view. Toolbar clicks replay their configured shortcut keys through
' SendKeys, so every action passes through the KeyDown dispatcher and the guards in Novo, Gravar,
' Alterar, Excluir, Cancelar and Relatorio. Controla_Botoes switches between new-record, editing
' and display modes using permission flags that TbPermissoes loads at startup.
' Variaveis.Codigo_Pesquisado carries the code to load into Localizar, which resets it to zero;
' Gravar always finishes by calling Localizar, which ends in display mode.
Imports ADODB
Imports System.ComponentModel
Public Class frm_Materiais_Tipo_Garantia

    ''' <summary>
    ''' Holds the record currently on screen. Load sets its connection and client cursor; Localizar
    ''' reopens it per record, and Gravar opens it on a placeholder query when it is closed. Novo(2)
    ''' and FormClosed close it.
    ''' </summary>
    Dim TbTipo_Garantia As New Recordset
    ''' <summary>
    ''' Holds this user's permission row for this form, filled in Load before anything reads it. The
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive Controla_Botoes, Relatorio, FormClosing and
    ''' the search shortcut.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Snapshot of the screen's field values, taken each time mode 4 of Controla_Botoes shows a
    ''' record. A single empty slot means no snapshot exists yet.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    ''' <summary>
    ''' Snapshot from the previous display of the record. When it has more than one element, mode 4
    ''' compares it against the current snapshot to record changes. Mode 1 resets it, so the first
    ''' display after a new record or a delete records nothing.
    ''' </summary>
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Queries the permissions view for this form's name and the current user's code. If insert,
    ''' delete and alter are all false, it appends " - SOMENTE LEITURA" to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & CStr(Variaveis.Codigo_Usuario) & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
            End With
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed index from the main form's shared image list. The history
    ''' button uses index 96, so a shorter list makes that last assignment throw, and the catch
    ''' reports the error.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = My.Forms.frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for the requested mode: 1 prepares a blank new record, 3 opens
    ''' the loaded record for editing, and 4 shows a record read-only. Any other value only updates
    ''' the status text. When the user lacks all three write permissions, every mode locks the
    ''' fields and write buttons. In that case no code is proposed and no snapshot is taken.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Users without insert permission still get a cleared screen and a
                        ' proposed code, but the fields stay locked and Save stays disabled.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Proposes a code using Funcoes.Busca_MaxItem on CD_TIPO_GARANTIA. The
                        ' value is only a suggestion: Gravar checks again for a collision before
                        ' inserting.
                        txt_Codigo.Text = CStr(Funcoes.Busca_MaxItem("CD_TIPO_GARANTIA", "TBL_MATERIAIS_TIPO_GARANTIA", ""))
                        My.Forms.frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission, mode 3 changes nothing, so the screen stays in
                        ' display mode.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' Display mode locks the fields and disables Save, Delete and Cancel. New
                        ' and Edit are enabled only when the matching permission allows them.
                        Procedures.Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        My.Forms.frm_Principal.ErrorProvider.Clear()
                        ' Example: a record is loaded, edited, then saved. Gravar calls Localizar,
                        ' which reaches this point. Atual holds the saved values and Anterior
                        ' holds the values from the earlier load, so the two are logged against
                        ' the code. Anterior then becomes the current snapshot for the next
                        ' comparison.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TIPO_GARANTIA", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the record on screen. With no numeric code, it tries to save first and gives up if
    ''' the save produced none. When the record is in edit mode and the user may alter it, it offers
    ''' to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(txt_Codigo.Text) Then
                Gravar(0)
                ' Gravar leaves the code non-numeric only when it returned before filling it, for
                ' example because Save was disabled.
                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Procedures.Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)
            ' Restricts the report to the current record. Code 7 gives the formula
            ' "{SEL_MATERIAIS_TIPO_GARANTIA.CD_TIPO_GARANTIA} = 7".
            Variaveis.Ds_Formula_Relatorio = "{SEL_MATERIAIS_TIPO_GARANTIA.CD_TIPO_GARANTIA} = " & txt_Codigo.Text
            Procedures.Centra_Relatorio("rel_Materiais_Tipo_Garantia.lay", "RELAÇÃO DE TIPOS DE GARANTIA CADASTRADOS.", "Relatório de Tipos de Garantia Cadastrados", Nothing, "", 0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the loaded record into edit mode. The shortcut key reaches this method even when the
    ''' Edit button is disabled, so the button's state is checked first.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub
            Controla_Botoes(3)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A numeric code is reloaded from the database. For a code that has no row,
    ''' such as a proposed new one, Localizar returns before mode 4 and leaves the buttons as they
    ''' were. A non-numeric code resets the screen to new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) Then
                Variaveis.Codigo_Pesquisado = CLng(txt_Codigo.Text)
                Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record shown, or abandons an unsaved one when there is no numeric code. Both
    ''' confirmations default to No. Both paths end in Novo(2), which closes the record's recordset
    ''' and returns to new-record mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(txt_Codigo.Text) Then
                ' Declining here returns before the status text resets, so "Excluíndo Dados" stays
                ' on the status bar.
                If MsgBox("Confirma Exclusão do Tipo : " & txt_Tipo_Garantia.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Procedures.Loading_Inicia(False)
                Procedures.Deleta_Dados("TBL_MATERIAIS_TIPO_GARANTIA", "(CD_TIPO_GARANTIA = " & txt_Codigo.Text & ")")
            ElseIf MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
            Novo(2)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the screen, then reloads the saved record. Returns early when Save is
    ''' disabled, so the shortcut and other callers cannot write in display or read-only mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub
            ' Queues a Tab keystroke that moves focus off the field being edited.
            SendKeys.Send("{TAB}")
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Fills an empty or non-numeric code with a proposed one, so the record always has a
            ' key before validation.
            If Not IsNumeric(txt_Codigo.Text) Then
                txt_Codigo.Text = CStr(Funcoes.Busca_MaxItem("CD_TIPO_GARANTIA", "TBL_MATERIAIS_TIPO_GARANTIA", ""))
            End If
            If Trim(txt_Tipo_Garantia.Text) = "" Then
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_Garantia, "Nome do Tipo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Any error icon on the form blocks the save. This includes icons set earlier by the
            ' Validating handlers, not only the name check above.
            If Funcoes.Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            With TbTipo_Garantia
                Dim Sql As String = ""
                ' State 0 means the recordset is closed, for example after Novo(2). Opening it on
                ' code 0 gives an updatable recordset with the table's columns for AddNew to use.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_TIPO_GARANTIA WHERE (CD_TIPO_GARANTIA = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                ' No registration date on screen means the record never came from the database. If
                ' the proposed code is already taken, a new one is generated.
                If Not IsDate(lbl_DtCadastro.Text) Then
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Verificando se Classificação Existe - Código."
                    Application.DoEvents()
                    If Funcoes.Busca_Count("TBL_MATERIAIS_TIPO_GARANTIA", "CD_TIPO_GARANTIA = " & txt_Codigo.Text) > 0 Then
                        MsgBox("Já Existe uma Classificação com o Código Informado! O Sistema irá Gerar o Código Automaticamente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        txt_Codigo.Text = CStr(Funcoes.Busca_MaxItem("CD_TIPO_GARANTIA", "TBL_MATERIAIS_TIPO_GARANTIA", ""))
                    End If
                End If
                ' Chooses between insert and update by whether the code exists. Example: code 5
                ' loaded by Localizar has a count of 1, so no AddNew runs and the assignments
                ' below overwrite that row. An absent code appends a row and records its creator.
                If Funcoes.Busca_Count("TBL_MATERIAIS_TIPO_GARANTIA", "CD_TIPO_GARANTIA = " & txt_Codigo.Text) <= 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If
                .Fields("CD_TIPO_GARANTIA").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("DS_TIPO_GARANTIA").Value = txt_Tipo_Garantia.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' The update time comes from Funcoes.Busca_DataHora_Servidor rather than the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                .Update()
            End With
            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading refreshes the dates and login names from the view. It also runs mode 4,
            ' which disables Save; Novo relies on that state to tell whether the save succeeded.
            Variaveis.Codigo_Pesquisado = CLng(txt_Codigo.Text)
            Localizar()
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 means open. Pending field changes are cancelled only when the recordset is
            ' on a row, which leaves it reusable for the next attempt.
            If TbTipo_Garantia.State = 1 AndAlso Not TbTipo_Garantia.BOF AndAlso Not TbTipo_Garantia.EOF Then TbTipo_Garantia.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Variaveis.Codigo_Pesquisado and does nothing when that
    ''' value is zero. The recordset is closed and reopened on the view for each load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            Procedures.Type_Cast(Me)
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            With TbTipo_Garantia
                If .State = 1 Then .Close()
                Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_TIPO_GARANTIA WHERE (CD_TIPO_GARANTIA = " & CStr(Variaveis.Codigo_Pesquisado) & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after the query, so a later call does not reload the same record
                ' by accident.
                Variaveis.Codigo_Pesquisado = 0
                Sql = String.Empty
                ' RecordCount is reliable here because Load set a client-side cursor. When no row
                ' matches, the method returns without changing the button mode.
                If .RecordCount <= 0 Then
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
                If IsNumeric(.Fields("CD_TIPO_GARANTIA").Value) Then txt_Codigo.Text = .Fields("CD_TIPO_GARANTIA").Value
                ' Null columns are skipped and leave the current text in place; Type_Cast runs on
                ' the form beforehand.
                If Not IsDBNull(.Fields("DS_TIPO_GARANTIA").Value) Then txt_Tipo_Garantia.Text = .Fields("DS_TIPO_GARANTIA").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' The login names exist only in the view. Gravar writes the user codes to the
                ' table, and this code reads the names back from the view.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With
            ' Stores the focused control's text in the shared Variaveis.txt_DescCampo. The
            ' Validating handlers compare against it and skip their checks when the text is
            ' unchanged. Loads started from the "CHAMOU_CADASTRO" flow leave it alone.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" AndAlso Me.ActiveControl IsNot Nothing Then
                Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If
            Controla_Botoes(4)
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new record. Comando 0 is a user request and is guarded by the New button. If a
    ''' record is being edited, it offers to save and stops when the save fails. Comando 2, used by
    ''' Excluir, skips those checks and closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                    ' After a successful Gravar, mode 4 has disabled Save. If Save is still
                    ' enabled, validation or the save failed, and the edits stay on screen.
                    If btn_Salvar.Enabled = True Then Exit Sub
                End If
            End If
            If Comando = 2 AndAlso TbTipo_Garantia.State = 1 Then
                TbTipo_Garantia.Close()
            End If
            Procedures.Type_Cast(Me)
            Controla_Botoes(1)
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets and drops the references before the shared Libera_Form cleanup.
    ''' </summary>
    Private Sub frm_Materiais_Tipo_Garantia_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTipo_Garantia.State = 1 Then TbTipo_Garantia.Close()
            TbTipo_Garantia = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with alter permission. In edit mode, it asks Yes/No/Cancel with Cancel
    ''' as the default. Yes saves, No discards, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Materiais_Tipo_Garantia_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            My.Forms.frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, declining to save disposes the
                                ' form here.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Keeps the form open while any error icon remains. For example, a Yes answer
                ' whose save failed validation leaves the form open.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches every action. Toolbar buttons reach it through SendKeys. Each key code comes from
    ''' Variaveis, and actions fire only when Shift is not held.
    ''' </summary>
    Private Sub frm_Materiais_Tipo_Garantia_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' While an existing record is being edited, offers to save before searching,
                ' defaulting to No. Declining clears the error icons so the check below does not
                ' block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled AndAlso Funcoes.Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_TIPO_GARANTIA", "CD_TIPO_GARANTIA", 0) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    Else
                        My.Forms.frm_Principal.ErrorProvider.Clear()
                    End If
                End If
                If Funcoes.Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then Exit Sub
                ' Identifies this request to the shared search form. Localizar then loads whatever
                ' code Variaveis.Codigo_Pesquisado holds once the search form returns. If the
                ' value is still zero, nothing loads.
                Variaveis.frm_Nome = Me.Name & "_Tipo_Garantia"
                Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Materiais_Tipo_Garantia", False, False)
                Localizar()
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Moves focus to the code field before Cancelar.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_TIPO_GARANTIA", "SEL_MATERIAIS_TIPO_GARANTIA")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Tipo_Garantia_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Leaves Enter-key handling to the shared Procedures.Enter_Tab.
            Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters. Permissions must load before Novo, because Controla_Botoes reads
    ''' TbPermissoes. The record recordset needs its connection and client cursor before Gravar or
    ''' Localizar opens it.
    ''' </summary>
    Private Sub frm_Materiais_Tipo_Garantia_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)
            TbTipo_Garantia.ActiveConnection = ConexaoBd.CnBanco
            TbTipo_Garantia.CursorLocation = CursorLocationEnum.adUseClient
            Novo(0)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Garantia_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo_Garantia.GotFocus
        ' Shows the field hint through the shared focus handler; the LostFocus handlers below undo
        ' it with SemFocus.
        Procedures.ComFocus(Me, txt_Tipo_Garantia, "Nome do Tipo de Garantia.", 0)
    End Sub

    Private Sub txt_Tipo_Garantia_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Tipo_Garantia.KeyPress
        ' Each typed character is replaced by what Funcoes.Letras returns for it.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))
    End Sub

    ''' <summary>
    ''' Skips the check when the text still equals the value saved by Localizar. An empty name sets
    ''' an error icon, and any other text clears it. The event is never cancelled, so focus may
    ''' leave the field, but Gravar refuses to save while the icon remains.
    ''' </summary>
    Private Sub txt_Tipo_Garantia_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Tipo_Garantia.Validating
        Try
            If txt_Tipo_Garantia.Text = Variaveis.txt_DescCampo Then Exit Sub
            If Trim(txt_Tipo_Garantia.Text) = "" Then
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_Garantia, "O Nome do Tipo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Tipo_Garantia, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button replays its shortcut key in SendKeys brace syntax, named by
    ''' Funcoes.Busca_Descricao_Tecla. Clicks and keys therefore share the guards in the KeyDown
    ''' handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search shortcut runs. Localizar compares
            ' the caller value against "CHAMOU_CADASTRO".
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Garantia_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo_Garantia.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opens this form in the "CHAMOU_CADASTRO" flow with a positive code in
    ''' Variaveis.Codigo_Pesquisado, that record loads as soon as the form is shown.
    ''' </summary>
    Private Sub frm_Materiais_Tipo_Garantia_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Garantia_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo_Garantia.LostFocus
        Procedures.SemFocus(Me, txt_Tipo_Garantia, 1)
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_OBS.GotFocus
        Procedures.ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the notes field asks whether to save, defaulting to No. Ctrl+Enter does not
        ' trigger the prompt.
        If e.Modifiers <> Keys.Control AndAlso e.KeyCode = Keys.Return AndAlso MsgBox("Confirma Gravar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar(0)
        End If
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_OBS.LostFocus
        Procedures.SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Opens the change-log search only for a record with a numeric code, after setting
    ''' Variaveis.frm_Nome to this form's name.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(My.Forms.frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.GotFocus
        Procedures.ComFocus(Me, txt_Codigo, "Código da Classificação.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character passes through Funcoes.Numeros by character code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.LostFocus
        Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' When a typed numeric code differs from the last loaded value and exists in the table, that
    ''' record loads immediately. A code with no row stays as typed, and Gravar later treats it as a
    ''' new record's code.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbBusca As New Recordset
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim Sql As String
                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_TIPO_GARANTIA  FROM DBO.TBL_MATERIAIS_TIPO_GARANTIA WHERE (CD_TIPO_GARANTIA  = " & txt_Codigo.Text & ")"
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        Variaveis.Codigo_Pesquisado = CLng(.Fields("CD_TIPO_GARANTIA").Value)
                        Localizar()
                    End If
                    ' The lookup recordset is local to this handler and closed here, leaving
                    ' TbTipo_Garantia untouched except through Localizar.
                    .Close()
                    TbBusca = Nothing
                End With
            End If
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
