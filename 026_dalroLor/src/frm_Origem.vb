' Maintains one origin record at a time in TBL_ENTIDADES_ORIGENS, with create, lookup, edit,
' delete, print and change-log steps. Toolbar clicks do not act directly: each one sends its
' shortcut key through SendKeys, and the form's KeyDown handler dispatches that key to Novo,
' Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio. Button and field state comes from
' Controla_Botoes, whose modes 1, 3 and 4 read the permission flags in TbPermissoes, so Load must
' fill TbPermissoes before anything else runs. Gravar writes through TbOrigem and then reloads
' through Localizar, with the key handed over in the shared Codigo_Pesquisado. Each reload ends in
' mode 4, where a snapshot of the screen is compared with the previous one to record changes.
Imports System.ComponentModel
Public Class frm_Origem

    ''' <summary>
    ''' Shared by Localizar, which opens it on the SEL_ENTIDADES_ORIGENS view, and Gravar, which
    ''' opens it on the table only when it is closed and otherwise writes through whatever row
    ''' Localizar left open. Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbOrigem As New ADODB.Recordset
    ''' <summary>
    ''' Holds the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form and user. Load fills it
    ''' through Procedures.Get_Permissao_Usuario. Controla_Botoes, Relatorio, KeyDown and
    ''' FormClosing read its fields directly, so it must be open on a row before any of them run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''Controle Autorecover/////////////////////////////////////////////////////
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline from the previous mode-4 pass. The change log is written only when this holds more
    ''' than one element, so a freshly reset baseline suppresses logging once.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the user-permission view for this form's Name and Codigo_Usuario into TbPermissoes
    ''' and marks the caption read-only when all three flags are False. Errors go to
    ''' Procedures.Trata_Erros rather than propagating.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        '''''''''''''''''''''''''''''''''''''''''''''''''
        ''Verifica Permissões de Acesso deste Usuário''
        '''''''''''''''''''''''''''''''''''''''''''''''''
        Try


            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' CursorLocation 3 is ADO's client-side cursor, which lets the whole result be
                ' read locally.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            ' If no row matches this form and user, reading Fields on the empty recordset raises
            ' an error, which the Catch reports.
            Dim Ds_Comando As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" &
                                       " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_Comando)
            Ds_Comando = vbNullString

            ' Include, delete and change all denied means the screen can only display records, so
            ' " - SOMENTE LEITURA" is appended to the caption.
            If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes every toolbar image from the shared image list on frm_Principal by position. The list
    ''' must hold at least 97 images for index 96. If an index is missing, the indexer throws, every
    ''' assignment after it is skipped, and the Catch reports the error.
    ''' </summary>
    Private Sub Carrega_Imagens()
        ''''''''''''''''''''''''''''''''''
        ''Carrega o Vetor com as imagens''
        ''''''''''''''''''''''''''''''''''
        Try


            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Central state switch. Mode 1 prepares a new entry, mode 3 starts editing a loaded record,
    ''' and mode 4 shows a loaded or just-saved record locked. Any other value only updates the
    ''' status text. The read-only check comes first and overrides the mode. Other methods read
    ''' btn_Editar.Enabled = False as "entry or edit in progress", because mode 4 is the only place
    ''' that enables it.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ''''''''''''''''''''''''''''''''''
        ''Controle Geral dos Campos/BD''
        ''''''''''''''''''''''''''''''''''
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()


            ''Desabilita Todos Botões
            If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                ' Read-only path. Fields get the same Habilita_Campo(2) treatment as mode 4, and
                ' every button that could change data is switched off.
                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    '''Comando (1) Novo Registro'''
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the mode-4 pass after
                        ' saving this new record finds Anterior.Length = 1. It therefore stores a
                        ' baseline without writing a log comparing against data from a different
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The next code is shown only as a hint. Gravar never writes CD_ORIGEM;
                        ' the real key is read back with Busca_Identity after the insert.
                        txt_Codigo.Text = Busca_MaxItem("CD_ORIGEM", "TBL_ENTIDADES_ORIGENS", "")

                        frm_Principal.ErrorProvider.Clear()

                        '''Comando (3) Editar Registro'''
                    Case 3
                        ' Without X_ALTERAR nothing changes here, so the buttons keep their mode-4
                        ' state and editing never starts.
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

                        '''Comando (4) Carrega e Grava Registro'''
                    Case 4
                        ' Locks the fields and turns off Salvar, Excluir and Cancelar. Novo and
                        ' Editar follow their permission flags, which makes btn_Editar enabled
                        ' only when the user may change records.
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

                        frm_Principal.ErrorProvider.Clear()

                        ' Trace: load record 12 → baseline length 1, no log, baseline becomes this
                        ' snapshot. Edit and save → Localizar → mode 4 again → new snapshot is
                        ' compared with the baseline and logged under lbl_Cod.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            '''Funçao para Gravar o Log OBRIGAR a Passar o Campo Chave Primario da Query Principal'''
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_ORIGENS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next mode-4 pass.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the on-screen record. An unsaved new entry is saved first, and printing stops if that
    ''' save produced no numeric code, for example because validation failed. An existing record
    ''' being edited gets a save prompt first, but only when the user may change records.
    ''' </summary>
    Private Sub Relatorio()
        '''''''''''''''''''''''''''''''''''''
        ''Impressão do Relatório Padrão''
        '''''''''''''''''''''''''''''''''''''
        Try


            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

            Else

                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then

                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-configuration form is shown before the selection formula and report are
            ' set up.
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Passes the key to the report through the global Ds_Formula_Relatorio; for code 12
            ' the formula reads "{SEL_ENTIDADES_ORIGENS.CD_ORIGEM} = 12".
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_ORIGENS.CD_ORIGEM} = " & lbl_Cod.Text

            Procedures.Centra_Relatorio("rel_Origem.lay", "RELAÇÃO DE ORIGENS CADASTRADAS.", "Relatório de Origens Cadastradas", Nothing, "", 0)
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode through Controla_Botoes(3). The btn_Editar guard stops the shortcut key
    ''' from bypassing the button state, since Editar is on only in mode 4 with X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        '''''''''''''''''''''''''''''''''''''
        ''Prepara a Table Para Atualização''
        '''''''''''''''''''''''''''''''''''''
        Try


            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            ' Focus is moved only to an enabled field; when mode 3 was refused for lack of
            ' permission, the field stays locked.
            If txt_Origem.Enabled = True Then
                txt_Origem.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards pending input. A saved record is reloaded from the database through Localizar,
    ''' which also restores mode 4. An unsaved entry is cleared and restarted in mode 1.
    ''' </summary>
    Private Sub Cancelar()
        '''''''''''''''''''''''''''''''''''''''''
        ''Cancela Inclusão/Alteração de Dados''
        '''''''''''''''''''''''''''''''''''''''''
        Try


            If IsNumeric(lbl_Cod.Text) Then
                ' Codigo_Pesquisado is the hand-off to Localizar, which clears it once the query
                ' is open.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded record or discards an unsaved entry. Both paths end in Novo(2), which
    ''' closes TbOrigem so the next Gravar opens a fresh recordset instead of writing through the
    ''' old one.
    ''' </summary>
    Private Sub Excluir()
        ''''''''''''''''''''''''''''''''''''''''
        ''Exclui um Registro do Banco de Dados''
        ''''''''''''''''''''''''''''''''''''''''
        Try


            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A non-numeric lbl_Cod means nothing was saved yet. The user confirms discarding
            ' (default No), and the jump skips the database delete.
            If Not IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                GoTo Cancela_Cadastro
            End If
            ' DefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
            ' record.
            If MsgBox("Confirma Excluir a Origem : " & txt_Origem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Loading_Inicia(False)

            ' For code 12 the condition passed is "(CD_ORIGEM = 12)".
            Deleta_Dados("TBL_ENTIDADES_ORIGENS", "(CD_ORIGEM = " & lbl_Cod.Text & ")")

Cancela_Cadastro:
            Novo(2)

            If txt_Origem.Enabled = True Then
                txt_Origem.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts when lbl_Cod is not numeric and updates otherwise, then reloads the record. Callers
    ''' detect failure by btn_Salvar still being enabled, because only the reload's mode 4 turns it
    ''' off.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ''''''''''''''''''''''''''''''''''''''''''''''''
        ''Grava um Novo Registro no Banco de Dados''
        ''''''''''''''''''''''''''''''''''''''''''''''''
        Try


            ' Salvar is enabled only in modes 1 and 3 with the matching permission, so this guard
            ' also blocks the shortcut key outside those states.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ''Força Sair do Campo Atual
            SendKeys.Send("{TAB}")

            ' DoEvents gives the Tab queued just above a chance to be processed, so the current
            ' field's Validating and LostFocus handlers run before the checks below.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Repeated here because txt_Origem_Validating returns early when the text equals
            ' txt_DescCampo, so an untouched blank field would otherwise carry no error.
            If Trim(txt_Origem.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nome da Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error still set on the shared ErrorProvider, from this check or from a field's
            ' Validating handler, stops the save and moves focus to the offending control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbOrigem

                ' State 0 is a closed recordset. The filter CD_ORIGEM = 0 opens the table's
                ' columns so AddNew has a target. When Localizar left the view row open, the
                ' update goes through that row instead.
                If (.State = 0) Then
                    Dim Ds_Comando As String
                    Ds_Comando = "SELECT CD_ORIGEM, CD_USUARIO, CD_USUARIOAT, DS_ORIGEM, DT_CADASTRO, DT_ATUALIZACAO FROM DBO.TBL_ENTIDADES_ORIGENS WHERE " &
                                 "(CD_ORIGEM = 0)"
                    ' Cursor type 2 and lock type 2 are ADO's dynamic cursor and pessimistic
                    ' locking. The connection is the one Load set in ActiveConnection.
                    .Open(Ds_Comando, , 2, 2)
                    Ds_Comando = vbNullString
                End If

                ' Only new rows get AddNew and the creator CD_USUARIO. Both paths set the updating
                ' user, name and update time; CD_ORIGEM and DT_CADASTRO are left to the database.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ORIGEM").Value = txt_Origem.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After inserting, the new key comes from Busca_Identity for the table, so Localizar
            ' can load the saved row.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_ORIGENS")
            End If

            ' The reload refreshes the dates and logins from the view and runs Controla_Botoes(4),
            ' which also writes the change log.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            ' State 1 is open. CancelUpdate drops a pending AddNew or edit so the next Gravar does
            ' not find the recordset mid-edit; BOF/EOF is checked because there must be a current
            ' row.
            If TbOrigem.State = 1 AndAlso Not TbOrigem.BOF AndAlso Not TbOrigem.EOF Then TbOrigem.CancelUpdate()
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado. A zero key does nothing, which is how a
    ''' search that returned no choice ends quietly. Each column is copied only when it holds a
    ''' usable value, and the method finishes in mode 4.
    ''' </summary>
    Private Sub Localizar()
        '''''''''''''''''''''''''''''''''''
        ''Localiza um Registro no Banco''
        '''''''''''''''''''''''''''''''''''
        Try


            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbOrigem
                ' Closed before reopening because Open fails on an already-open recordset.
                If (.State = 1) Then .Close()

                ' The view adds the creator and updater logins (DS_LOGIN, DS_LOGINAT) to the table
                ' columns. For key 7 the filter reads "(CD_ORIGEM = 7)".
                Dim Ds_Comando As String = "SELECT CD_ORIGEM, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_ORIGEM, DT_CADASTRO, DT_ATUALIZACAO FROM DBO.SEL_ENTIDADES_ORIGENS WHERE " &
                                "(CD_ORIGEM = " & Codigo_Pesquisado & ")"

                .Open(Ds_Comando, , 2, 2)

                ' Cleared so that Shown's "> 0" test and later calls do not reload the same key.
                Codigo_Pesquisado = Nothing
                Ds_Comando = vbNullString

                ' If no row matched, reading Fields raises an error and the Catch reports it. A
                ' NULL or non-date value leaves that label showing its previous text.
                If IsNumeric(.Fields("CD_ORIGEM").Value) Then
                    lbl_Cod.Text = .Fields("CD_ORIGEM").Value
                End If

                If IsNumeric(.Fields("CD_ORIGEM").Value) Then
                    txt_Codigo.Text = .Fields("CD_ORIGEM").Value
                End If


                If Not IsDBNull(.Fields("DS_ORIGEM").Value) Then
                    txt_Origem.Text = .Fields("DS_ORIGEM").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()


                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' txt_DescCampo takes the focused control's loaded text; the Validating handlers
            ' compare against it to skip values that were not changed.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user-started new entry: it checks btn_Novo and offers to save any entry or
    ''' edit in progress. Comando 2 follows a delete or discard and closes TbOrigem. Both then clear
    ''' the screen and enter mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Prepara Tela Para Entrada de uma Novo Cadastro'
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        Try


            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' Editar disabled means an entry or edit is in progress, so the user is asked
                ' whether to save it before the screen is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A save that failed leaves Salvar enabled; the input is kept on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' Closing TbOrigem makes the next Gravar open a fresh recordset for AddNew rather than
            ' reuse the deleted or discarded one.
            If Comando = 2 Then
                With TbOrigem
                    If (.State = 1) Then .Close()
                End With
            End If

            Procedures.Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both recordsets if open (State 1) and drops the references before Libera_Form
    ''' releases the form.
    ''' </summary>
    Private Sub frm_Origem_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Libera Memória Ocupada pelo Formularios
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try


            With TbOrigem
                If (.State = 1) Then .Close()
            End With
            TbOrigem = Nothing

            With TbPermissoes
                If (.State = 1) Then .Close()
            End With
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Dispatches the configured shortcut keys (Cd_*) to the form's actions, matching only when
    ''' Shift is not held. Toolbar clicks arrive here too, through SendKeys. Each branch exits, so
    ''' one key runs one action.
    ''' </summary>
    Private Sub frm_Origem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '''''''''''''''''''''''''''''''''''''''''''''''
        ''Controla Acesso de Teclas Especiais Menu''
        '''''''''''''''''''''''''''''''''''''''''''''''
        Try


            '''Botão Novo'''
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Origem.Enabled = True Then : txt_Origem.Focus() : End If
                Exit Sub
            End If
            '''Botão Salvar'''
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            '''Botão Pesquisar'''
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before searching, an edit on a record that exists in the table
                ' (Verifica_Localizar) gets a save prompt that defaults to No; declining clears
                ' the pending field errors.
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_ORIGENS", "CD_ORIGEM", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors left by a failed save keep the search from replacing the screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome is set before the shared search form opens. The search hands its choice
                ' back through Codigo_Pesquisado, and Localizar ignores a zero key.
                frm_Nome = Me.Name & "_Origem"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)

                ''Funcao e Telas para Pesquisa'''
                Localizar()

                Exit Sub
            End If
            '''Botão Imprimir'''
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            '''Botão Alterar'''
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            '''Botão Excluir'''
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            '''Botão Cancelar'''
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves before Cancelar so the field's LostFocus and Validating run before
                ' the screen is reloaded or cleared.
                If txt_Origem.Enabled = True Then : txt_Origem.Focus() : End If
                Cancelar()
                Exit Sub
            End If
            '''Botão Informação'''
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_ORIGENS", "SEL_ENTIDADES_ORIGENS")
                Exit Sub
            End If
            '''Botão Sair'''
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, where unsaved edits are prompted.
                Me.Close()
                Exit Sub
            End If

        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab handles Enter so that it moves between fields like Tab.
    ''' </summary>
    Private Sub frm_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ''''''''''''''''''''''''''''''''''''''''''''''''
        'Converte Enter como Teclar Tab
        ''''''''''''''''''''''''''''''''''''''''''''''''
        Try

            Enter_Tab(Me, e)

        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Origem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.GotFocus
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''Aciona Comportamento quando Campo Obtem o Foco do Teclado''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' Procedures.ComFocus receives the hint text shown while this field has focus.
            Procedures.ComFocus(Me, txt_Origem, "Nome da Origem.", 0)
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Letras filters each typed character; the second argument is False here.
    ''' </summary>
    Private Sub txt_Origem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem.KeyPress
        '''''''''''''''''''''''''''''''''''''''''''''
        ''Se N Letras, Nao Toca no Formulario''
        '''''''''''''''''''''''''''''''''''''''''''''
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Origem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Origem.LostFocus
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''' Aciona Comportamento quando Campo Perde o Foco do Teclado''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' Procedures.SemFocus runs the leave-field behaviour for this field with the value 1.
            Procedures.SemFocus(Me, txt_Origem, 1)
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Flags an empty or all-space name on the shared ErrorProvider and passes an empty message
    ''' otherwise. Gravar and FormClosing check that ErrorProvider through Verifica_ErrorProvider.
    ''' </summary>
    Private Sub txt_Origem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Origem.Validating
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''Proibe Campos em Branco para Nome da Origem''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' Unchanged since load or focus means no new validation, which leaves a blank
            ' untouched field unflagged; Gravar repeats the check for that case.
            If txt_Origem.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Origem.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nome da Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every toolbar button reuses the keyboard path: Busca_Descricao_Tecla names the shortcut key,
    ''' and it is sent in braces, e.g. a name of F2 becomes "{F2}", which KeyDown then handles.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Novo via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Editar via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Excluir via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Pesquisar via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            ' frm_Chamou records this form's Name before the search key is sent.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Imprimir via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Salvar via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Cancelar via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Ajuda via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Informações via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Simula Acionamento do Botão Sair via Menu (Mouse) '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opens this form with frm_Nome = "CHAMOU_CADASTRO" and a key above zero,
    ''' that record is loaded right after Load's blank entry.
    ''' </summary>
    Private Sub frm_Origem_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' Força Ação de Pesquisa ao Chamar o Formulário''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions are read first because Controla_Botoes, reached through Novo(0) below, reads
    ''' TbPermissoes. TbOrigem receives its connection and client cursor before any Open in Gravar
    ''' or Localizar.
    ''' </summary>
    Private Sub frm_Origem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' Rotinas para Carga de Variáveis/Formulário na Inicialização'
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Try

            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            ''Cria Balões com Dicas de Navegação''
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            ''Carrega Imagens no Menu''
            Carrega_Imagens()
            ''Carrega Configurações Form''
            Procedures.Carrega_Configuracoes_Formulario(Me)
            ''Cria Dicas de Usabilidade nos TxtBox'''
            Procedures.Cria_TxtFoco(Me)


            With TbOrigem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ''Instancia Novo Registro'''
            Novo(0)

        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only for users who may change records and only while an entry or edit is in progress
    ''' (Editar off). Whatever the answer, the close is cancelled while the ErrorProvider still
    ''' holds errors, e.g. after a failed save.
    ''' </summary>
    Private Sub frm_Origem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        ''Antes de Fechar Form Verifica  se Há Mudanças''
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        Try
            If (TbPermissoes.Fields("X_Alterar").Value = True) Then
                If btn_Editar.Enabled = False Then
                    ' The style values add up as AbortRetryIgnore 2 + OkCancel 1 = 3, which is
                    ' YesNoCancel. That is why the cases test Yes, No and Cancel. DefaultButton3
                    ' makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, declining the save disposes the
                                ' form directly.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the change-log viewer only for a saved record, with frm_Nome set to this form's Name
    ''' first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Procedures.ComFocus receives the hint text for the code field.
    ''' </summary>
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Procedures.ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros works on the character's numeric code; its result is turned back into a Char to
        ' replace the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Procedures.SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Uses the typed code only for searching. An existing key is loaded; an unknown one shows a
    ''' message, clears the code and restarts the entry. Unchanged text and an inactive form are
    ''' ignored, and non-numeric text does nothing.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                '''Faz a Pesquisa do Registro no BD'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim CmdLoc As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With CmdLoc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3

                    Dim Ds_Comando As String
                    Ds_Comando = "SELECT CD_ORIGEM FROM DBO.TBL_ENTIDADES_ORIGENS WHERE (CD_ORIGEM = " & txt_Codigo.Text & ")"
                    ' A separate recordset checks existence, so TbOrigem and the loaded record are
                    ' untouched when the code is not found.
                    Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CmdLoc, Ds_Comando)
                    Ds_Comando = vbNullString

                    ' RecordCount gives a real count because the cursor is client-side (3).
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ORIGEM").Value
                        Localizar()

                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Origem.Enabled = True Then : txt_Origem.Focus() : End If
                        txt_Codigo.Text = ""
                        ' For an unknown code such as 15, Novo(0) restarts the entry, and may
                        ' first ask to save an edit in progress.
                        Novo(0)
                    End If

                    .Close()
                    CmdLoc = Nothing
                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Procedures.Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
