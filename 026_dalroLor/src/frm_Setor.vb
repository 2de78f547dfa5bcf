' Maintains sector records in TBL_SETOR (reading them back through SEL_SETOR), with controls for
' new, edit, delete, search, print and change history. Every toolbar button sends its shortcut key
' with SendKeys, so toolbar clicks and keystrokes both run through frm_Setor_KeyDown, which calls
' Novo, Gravar, Localizar, Excluir and the other actions. The shared global Codigo_Pesquisado
' carries the id to load into Localizar, and lbl_Cod holds the current record's key; a non-numeric
' lbl_Cod means an unsaved new record. A disabled btn_Editar is used throughout as the sign that a
' record is being entered or edited. TbPermissoes must be loaded first, because Controla_Botoes
' and the closing and search logic read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
Imports System.ComponentModel


Public Class frm_Setor

    ''' <summary>
    ''' Holds the record being edited: an empty query result for inserts, or the SEL_SETOR row
    ''' loaded by Localizar, which Gravar then updates in place.
    ''' </summary>
    Dim TbSetor As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario at load and read by
    ''' every permission check below.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshots for the change history; a one-element array means no snapshot is held yet,
    ''' and Controla_Botoes writes history only once the previous snapshot holds more.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Looks up the permission row by form name and user code and marks the caption read-only when
    ''' insert, delete and edit are all denied; no value is assigned to the return, so it returns 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
                Dim Qr_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Qr_Sql)
                Qr_Sql = String.Empty
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Function


    ''' <summary>
    ''' Indexes 0 to 9 and 96 in the main form's shared image list decide each button's icon, so
    ''' reordering that list changes these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0) 'Novo
            btn_Editar.Image = frm_Principal.img_Menus.Images(1) 'Editar
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2) 'Excluir
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3) 'Pesquisar
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4) 'Imprimir
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5) 'Salvar
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6) 'Cancelar
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7) 'Ajuda
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8) 'Informações sobre Tabela
            btn_Sair.Image = frm_Principal.img_Menus.Images(9) 'Sair
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96) 'log / historico de alteracoes
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the form's mode: 1 after new or cancel, 3 for editing, 4 after a record is loaded; any
    ''' other value (including 2) changes no controls and only updates the status bar.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' A user with none of the three rights always gets a read-only form, whatever the
            ' requested mode.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Delete is enabled together with Save here because, on a record not yet
                    ' saved, Excluir asks to discard the entry instead of deleting.
                    Case 1 'inicio / cancelar
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means loading the first record after a new entry
                        ' records no history, since no earlier snapshot exists.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Pre-fills the code box from Busca_MaxItem over CD_SETOR; the real key is
                        ' only assigned by the database on save.
                        txt_Codigo.Text = Busca_MaxItem("CD_SETOR", "TBL_SETOR", "")
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'editar
                        ' Without edit rights this case changes nothing, so the form stays in its
                        ' loaded read-only state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'finalizado / localizar
                        Call Habilita_Campo(2, Me)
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
                        frm_Principal.ErrorProvider.Clear()
                        ' Takes a snapshot of the screen as just loaded; when an earlier snapshot
                        ' exists (for example after editing and saving, where Gravar calls
                        ' Localizar), both are passed to Grava_Vetor_Dados_Tela to record what
                        ' changed.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_SETOR", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline that the next load compares
                        ' against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Prints the current sector, saving it first when needed, because the report filter is built
    ''' from the saved key in lbl_Cod.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' A new record is saved without asking; if validation blocks the save, lbl_Cod stays
            ' non-numeric and no report is opened.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' Edit rights with Editar disabled means the record is in edit mode, so the user
                ' is offered a save before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Restricts the report to the single row whose CD_SETOR equals the current key, e.g.
            ' "{SEL_SETOR.CD_SETOR} = 7".
            Ds_Formula_Relatorio = "{SEL_SETOR.CD_SETOR} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Regiao.lay", "RELAÇÃO DE REGIÕES CADASTRADAS.", "Relatório de Regiões Cadastradas", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Guards on the button state because the keyboard shortcut reaches this method even when the
    ''' button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Call Controla_Botoes(3)
            If txt_Setor.Enabled = True Then txt_Setor.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' On a saved record, discards the edits by reloading it from the database; on a new one,
    ''' clears the screen and returns to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the saved record, or discards an unsaved entry, then resets the form for a new
    ''' entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Setor: " & txt_Setor.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                Call Deleta_Dados("TBL_SETOR", "(CD_SETOR = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Mode 2 also closes TbSetor, so a later save cannot write through the deleted row and
            ' opens a fresh empty recordset instead.
            Call Novo(2)
            If txt_Setor.Enabled = True Then txt_Setor.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Validates, inserts or updates the sector row, then reloads it through Localizar so the
    ''' screen, buttons and history all reflect the stored data; the Comando argument is not read.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moving focus off the current field lets its Validating handler run and set or clear
            ' its error before the error check below; DoEvents gives the keystroke time to be
            ' processed.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            If Trim(txt_Setor.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Setor, "Nome do Setor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Any error left on a control by any Validating handler blocks the save, not only the
            ' name check above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                System.Windows.Forms.Application.DoEvents()
                Call Loading_Inicia(False)
                Dim Qr_Sql = ""
                With TbSetor
                    ' Opening with CD_SETOR = 0 gives an updatable recordset that is used only for
                    ' AddNew; cursor type 2 and lock type 2 are ADO's dynamic cursor and
                    ' pessimistic locking values.
                    If .State = 0 Then
                        Qr_Sql = "SELECT * FROM DBO.TBL_SETOR WHERE (CD_SETOR = 0)"
                        .Open(Qr_Sql, , 2, 2)
                        Qr_Sql = String.Empty
                    End If
                    ' Only new rows get the creating user; existing rows keep theirs, while the
                    ' updating user and time are set on every save.
                    If IsNumeric(lbl_Cod.Text) = False Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DS_SETOR").Value = txt_Setor.Text
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                ' A new row's key is read back from the identity value after Update, so Localizar
                ' can reload the row just inserted.
                If IsNumeric(lbl_Cod.Text) = False Then
                    lbl_Cod.Text = Busca_Identity("TBL_SETOR")
                End If
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancelling the pending edit keeps a failed Update from being retried with the same
            ' values on the next save.
            With TbSetor
                If .State = 1 AndAlso Not .BOF AndAlso Not .EOF Then .CancelUpdate()
                Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
            End With
        End Try
    End Sub


    ''' <summary>
    ''' Loads the record whose id is in Codigo_Pesquisado into the controls and switches the form to
    ''' its browse mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no record was chosen (for example a search that was closed without a
            ' selection), so the screen is left as it is.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Qr_Sql = ""
            With TbSetor
                If .State = 1 Then .Close()
                Qr_Sql = "SELECT * FROM DBO.SEL_SETOR WHERE (CD_SETOR = " & Codigo_Pesquisado & ")"
                .Open(Qr_Sql, , 2, 2)
                ' The global is reset right after use, so a later call with no new selection exits
                ' early instead of reloading the same id.
                Codigo_Pesquisado = 0
                Qr_Sql = String.Empty
                ' Each control is filled only when its column holds a usable value; null columns
                ' leave the value that Type_Cast cleared.
                If IsNumeric(.Fields("CD_SETOR").Value) Then lbl_Cod.Text = .Fields("CD_SETOR").Value
                If IsNumeric(.Fields("CD_SETOR").Value) Then txt_Codigo.Text = .Fields("CD_SETOR").Value
                If Not IsDBNull(.Fields("DS_SETOR").Value) Then txt_Setor.Text = .Fields("DS_SETOR").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With
            ' The Validating handlers exit when the text equals txt_DescCampo, so storing the
            ' focused control's loaded text here keeps that value from being checked again as if
            ' typed.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Starts a new entry: 0 is a user request that may offer to save first, 2 follows a delete and
    ''' closes the recordset, and both then clear the screen.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            ' Only a user request checks the button and prompts; the prompt appears only in edit
            ' mode, when Editar is disabled.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbSetor.State = 1 Then TbSetor.Close()
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form, so no open ADO cursor outlives the
    ''' form.
    ''' </summary>
    Private Sub frm_Setor_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSetor.State = 1 Then TbSetor.Close()
            TbSetor = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Offers to save an unfinished entry when the user has edit rights; users without them close
    ''' without any prompt.
    ''' </summary>
    Private Sub frm_Setor_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly so it
                            ' does not hold up the parent's shutdown.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Keeps the form open while any field error remains, e.g. after Yes with an empty
                ' name the save is blocked, the error stays and closing is cancelled; after No the
                ' errors were cleared, so it closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Central dispatcher: shortcut keys, and toolbar clicks turned into keys, run each action
    ''' here; the Cd_ variables hold the key codes, and Shift plus any of them is ignored.
    ''' </summary>
    Private Sub frm_Setor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Cd_Novo
                    If e.Shift = False Then
                        e.Handled = False
                        Call Novo(0)
                        If txt_Setor.Enabled = True Then txt_Setor.Focus()
                    End If
                Case Cd_Salvar
                    If e.Shift = False Then
                        e.Handled = False
                        Call Gravar(0)
                    End If
                Case Cd_Pesquisar
                    If e.Shift = False Then
                        e.Handled = False
                        ' Before leaving an edited record for a search, Verifica_Localizar decides
                        ' whether to offer a save; declining clears the field errors so the check
                        ' below does not block the search.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            If btn_Editar.Enabled = False Then
                                If Verifica_Localizar(lbl_Cod.Text, "TBL_SETOR", "CD_SETOR", 0) = True Then
                                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                        Call Gravar(0)
                                    Else
                                        frm_Principal.ErrorProvider.Clear()
                                    End If
                                End If
                            End If
                        End If
                        ' If errors remain (for example a declined save left nothing cleared, or
                        ' the save failed validation), the search is not opened and the unsaved
                        ' record stays on screen.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                        ' The search form reads frm_Nome and is expected to leave its choice in
                        ' Codigo_Pesquisado, which Localizar then loads; a zero choice leaves the
                        ' screen unchanged.
                        frm_Nome = Me.Name & "_Setor"
                        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Setor", False, False)
                        Call Localizar()
                    End If
                Case Cd_Imprimir
                    If e.Shift = False Then
                        e.Handled = False
                        Call Relatorio()
                    End If
                Case Cd_Editar
                    If e.Shift = False Then
                        e.Handled = False
                        Call Alterar()
                    End If
                Case Cd_Excluir
                    If e.Shift = False Then
                        e.Handled = False
                        Call Excluir()
                    End If
                Case Cd_Cancelar
                    If e.Shift = False Then
                        e.Handled = False
                        ' Focus moves to the name field first so the reload or reset in Cancelar
                        ' leaves the cursor there when that field is enabled.
                        If txt_Setor.Enabled = True Then txt_Setor.Focus()
                        Call Cancelar()
                    End If
                Case Cd_InfoTab
                    If e.Shift = False Then
                        e.Handled = False
                        Call Informacao_Tabelas(Me, "TBL_SETOR", "SEL_SETOR")
                    End If
                Case Cd_Sair
                    If e.Shift = False Then
                        e.Handled = False
                        Me.Close()
                    End If
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Enter_Tab handles every key typed on the form, so its behaviour for Enter applies to all
    ''' fields.
    ''' </summary>
    Private Sub frm_Setor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub


    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo, because Controla_Botoes reads
    ''' TbPermissoes, and TbSetor needs its connection before Gravar or Localizar open it.
    ''' </summary>
    Private Sub frm_Setor_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            With TbSetor
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, so records are fetched to the
                ' client.
                .CursorLocation = 3
                Call Novo(0)
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Regiao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Setor.GotFocus
        Call ComFocus(Me, txt_Setor, "Nome do Setor.", 0)
    End Sub

    Private Sub txt_Regiao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Setor.LostFocus
        Call SemFocus(Me, txt_Setor, 1)
    End Sub

    Private Sub txt_Regiao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Setor.KeyPress
        ' Letras filters or converts each typed character before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Sets or clears the name field's error icon; Gravar checks these icons through
    ''' Verifica_ErrorProvider before saving.
    ''' </summary>
    Private Sub txt_Regiao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Setor.Validating
        Try
            ' An unchanged value, compared with txt_DescCampo, is not checked again.
            If txt_Setor.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Setor.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Setor, "O Nome do Setor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message removes the error icon, so a corrected name no longer blocks
                ' saving.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Setor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, named by Busca_Descricao_Tecla, so the
    ''' click follows the same path in frm_Setor_KeyDown as the keystroke.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Regiao_TextChanged(sender As Object, e As EventArgs) Handles txt_Setor.TextChanged
    End Sub

    ''' <summary>
    ''' When another form opened this one with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded as soon as the form is shown.
    ''' </summary>
    Private Sub frm_Setor_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is only available for a saved record, which has a numeric key in lbl_Cod.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código da Classificação.", 0)
    End Sub


    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros filters each character by its numeric code, so the code box accepts only what
        ' that routine allows.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Typing a code in the code box jumps to that sector; the box is used for lookup only and is
    ''' never saved.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            ' Verifica_Formulario_Ativo must return True before the lookup runs; non-numeric text,
            ' including an empty box, skips the lookup.
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbPesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                    Dim Qr_Sql As String = "SELECT CD_SETOR FROM DBO.TBL_SETOR WHERE (CD_SETOR = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPesquisa, Qr_Sql)
                    Qr_Sql = String.Empty
                    ' A match loads the record through Localizar; no match clears the box and
                    ' starts a new entry with Novo(0), which may first offer to save an entry in
                    ' progress.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_SETOR").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Setor.Enabled = True Then txt_Setor.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    ' The lookup recordset is local and is closed on both branches, so TbSetor's
                    ' open record is not disturbed.
                    .Close()
                End With
                TbPesquisa = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

End Class
