' Maintains the entity-type table (TBL_ENTIDADES_TIPO) in a single-record form. A record is loaded
' from the SEL_ENTIDADES_TIPO view into the text boxes, edited there, and written back through the
' same ADO recordset. Apart from the change-history button, each toolbar button only sends its
' configured shortcut key, and KeyDown sends those keys on to Novo, Gravar, Alterar, Excluir,
' Cancelar, Localizar and Relatorio. Controla_Botoes decides which buttons and fields are usable
' from the user's permission row, and a disabled Editar button is the shared signal that unsaved
' edits may exist. The record to load is handed over in the shared Codigo_Pesquisado value, which
' Localizar consumes and clears.
Imports System.ComponentModel
Imports ADODB
Imports System.Windows.Forms
Imports dalroLor.ConexaoBd

Public Class frm_Entidades_Tipos
    ''' <summary>
    ''' Recordset for the record on screen. Localizar opens it on the SEL_ENTIDADES_TIPO view. When
    ''' it is closed, Gravar opens it on the table with a code-0 filter. Gravar then updates
    ''' whatever row it is positioned on.
    ''' </summary>
    Dim TblTipos As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled during Load. Its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR flags are read by Controla_Botoes, Relatorio, FormClosing and KeyDown.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Snapshots of the screen values used to log changes. A one-element array means "no snapshot
    ''' yet", because Controla_Botoes(4) only writes a change log when the previous snapshot has
    ''' more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form name and the current user into TbPermissoes. When all
    ''' three action flags are false, it marks the window title as read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            '01 - VERIFICA AS PERMISSOES DE ACESSO DOS USUARIOS'
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet($"{System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' This is the same all-flags-false test that Controla_Botoes uses to put the form into
            ' read-only mode.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Text = Text & " - SOMENTE LEITURA"

            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Function


    Private Sub Carrega_Imagens()
        '...AQUI SERÃO CARREGAMENTO AS IMAGENS QUE SERÃO UTILIZADAS NO MENU...'
        Try
            ' Every image comes from the main form's shared list by fixed index (0 to 9, then 96).
            ' If the list is shorter than that, the exception is sent to Trata_Erros and any
            ' remaining buttons keep their images.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 after Novo/Cancelar, 3 for editing, 4 after a record
    ''' is loaded. Any other value only updates the status bar. A user with no insert, delete or
    ''' alter rights always gets the read-only layout, whatever the mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '01 - NOVO or 1'
        '02 - NAO SE APLICA'
        '03 - ALTERAR or 3'
        '04 - LOCALIZAR or 4'
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' In read-only mode, Habilita_Campo gets mode 2 (the one used wherever saving is
            ' disabled), and all four editing buttons are turned off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                'HABILITA CAMPOS'
                Habilita_Campo(2, Me)

                'CONTROLA BOTOES'
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1
                        '...BOTAO NOVO...'
                        'HABILITA CAMPOS'
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            ' With insert rights, the fields open for typing (mode 1). Excluir is
                            ' also enabled because, on an unsaved record, it acts as "cancel the
                            ' new entry".
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        'ALIMENTA O VETOR PARA VERIFICAR QUAIS CAMPOS FORAM ALTERADOS'
                        ReDim Vetor_Dados_Atual(0)
                        ' Resetting both snapshots to one element means the first Localizar after
                        ' a new record only takes a snapshot and logs no changes.
                        ReDim Vetor_Dados_Anterior(0)

                        'CONTROLA BOTOES'
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The code box only shows the value from Busca_MaxItem. Gravar never
                        ' writes CD_TIPO; the saved code comes from Busca_Identity. Typing in this
                        ' box triggers a search, not an assignment.
                        txt_Codigo.Text = Busca_MaxItem("CD_TIPO", "TBL_ENTIDADES_TIPO", "")

                        'LIMPA ERROR PROVIDER'
                        frm_Principal.ErrorProvider.Clear()

                    ' If the user lacks X_ALTERAR, this case changes nothing, so the form stays in
                    ' its previous state.
                    Case 3
                        '...BOTAO ALTERAR...'
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            'HABILITA CAMPOS'
                            Habilita_Campo(1, Me)

                            'CONTROLA BOTOES'
                            btn_Salvar.Enabled = True
                            ' Turning Editar off is what later code (Relatorio, Novo, KeyDown,
                            ' FormClosing) reads as "edits may be pending, ask to save".
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Runs after each load or save. Fields are locked, Novo and Editar follow the
                    ' user's rights, and a change snapshot is taken.
                    Case 4
                        '...BOTAO LOCALIZAR...'
                        'HABILITA CAMPOS'
                        Habilita_Campo(2, Me)

                        'CONTROLA BOTOES'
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

                        'LIMPA ERROR PROVIDER'
                        frm_Principal.ErrorProvider.Clear()

                        'ALIMENTA O VETOR PARA VERIFICAR QUAIS CAMPOS FORAM ALTERADOS'
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'VERIFICA SE O VETOR FOI ALIMENTADO, E GRAVA OS CAMPOS QUE FORAM ALTERADOS'
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Example: load record 5 (snapshot A stored), edit it, save. Gravar
                            ' calls Localizar, which reloads record 5 and takes snapshot B. A has
                            ' more than one element, so A and B are compared and written under
                            ' lbl_Cod. B then becomes the previous snapshot.
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_TIPO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub Relatorio()
        'ROTINAS PARA IMPRESSAO DE RELATORIOS'
        Try

            ' If no record exists yet, Gravar is tried first. If the save fails validation and
            ' lbl_Cod is still not numeric, no report is produced.
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                ' For an existing record, the user is asked to save only when they have alter
                ' rights and editing is active (Editar disabled). Answering No prints the last
                ' saved data.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then        'VERIFICA SE OS CAMPOS ESTAO HABILITADOS, CASO SIM ENTAO EXISTEM DADOS ALTERADOS QUE DEVEM SER SALVOS'
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If

                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-settings window opens before the report is set up.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to the current record. For example, lbl_Cod "15" gives
            ' {SEL_ENTIDADES_TIPO.CD_TIPO} = 15.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_TIPO.CD_TIPO} = " & lbl_Cod.Text


            Centra_Relatorio("rel_Entidades_Tipo.lay", "RELAÇÃO DE TIPOS DE ENTIDADES CADASTRADAS.", "Relatório de Tipos de Entidades Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Sub

    Private Sub Alterar()
        'ROTINA PARA ALTERACAO DOS DADOS'

        Try

            ' The button state acts as the permission and mode check, so the shortcut key alone
            ' cannot start editing.
            If btn_Editar.Enabled = False Then Exit Sub

            'CONTROLA BOTOES'
            Controla_Botoes(3)

            'FOCO'
            If txt_Tipo.Enabled Then txt_Tipo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Sub


    Private Sub Cancelar()
        Try
            ' A numeric lbl_Cod means the record exists, so cancelling reloads it from the
            ' database and discards edits. Otherwise the fields are cleared and the new-record
            ' layout is restored.
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1) 'BOTÃO NOVO'
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Sub

    Private Sub Excluir()
        'ROTINA PARA EXCLUIR DADOS'

        Try

            ' The Excluir button's state is the gate, so the shortcut is ignored whenever the
            ' button is disabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            '01 - VERIFICA SE O REGISTRO JA EXISTE'
            If IsNumeric(lbl_Cod.Text) Then

                'CONFIRMA EXCLUSAO DO REGISTRO'
                If MsgBox("Confirma Exclusão da Marca : " & txt_Tipo.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                'INICIALIZA O LOADING'
                Loading_Inicia(False)

                ' Deletes the record by its code through the shared Deleta_Dados helper. The
                ' confirmation above returns on No before the loading indicator starts.
                Deleta_Dados("TBL_ENTIDADES_TIPO", "(CD_TIPO = " & lbl_Cod.Text & ")")

            Else

                ' For an unsaved record, nothing is deleted; the user only confirms dropping what
                ' was typed.
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            'CANCELA EDICAO'
            Novo(2)
            ' Novo(2) closes TblTipos, because its row no longer exists, and then clears the
            ' screen.
            If txt_Tipo.Enabled Then txt_Tipo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving is only possible when Controla_Botoes has enabled Salvar, i.e. while
            ' inserting or editing with the matching rights.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab keystroke to move focus off the current field before validation is
            ' checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '01 - VALIDAÇÃO'
            If Trim(txt_Tipo.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any error still set on the form's controls stops the save, and focus moves to the
            ' first field with an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            'INICIALIZA O LOADING'
            Loading_Inicia(False)

            '02 - GRAVA NA TABELA DE TIPOS'
            With TblTipos
                ' When no record is loaded, the table is opened with a filter on code 0. This
                ' gives an updatable recordset with the table's columns for AddNew.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_ENTIDADES_TIPO WHERE (CD_TIPO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new record. AddNew is called and the creator
                ' column is set only this once; later updates change only CD_USUARIOAT.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TIPO").Value = txt_Tipo.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                ' The update timestamp comes from the server through Busca_DataHora_Servidor, not
                ' from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            ' For a new record, the code is then read back with Busca_Identity. Localizar reloads
            ' it, which also relocks the fields and logs changes through Controla_Botoes(4).
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'PESQUISAR O CODIGO INSERIDO'
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("DBO.TBL_ENTIDADES_TIPO")
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Pending changes are cancelled only when the recordset is open and on a row, so a
            ' failed save does not leave an edit buffered for the next Update.
            If TblTipos.State = 1 AndAlso Not TblTipos.BOF AndAlso Not TblTipos.EOF Then TblTipos.CancelUpdate()
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Sub

    Private Sub Localizar()
        'ESTA ROTINA ATUALIZA OS RELACIONAMENTOS COM OUTRAS TABELAS CONFORME OS CAMPOS QUE ESTAO SENDO USADOS
        'ALÉM DISSO, ESTA ROTINA ALIMENTA A TABELA CORRENTE COM OS DADOS DE UM ARQUIVO EXISTENTE'

        Dim Sql As String = ""

        Try
            ' With no code handed over, nothing is loaded and the current screen is kept.
            If Codigo_Pesquisado = Nothing Then Exit Sub
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            'INICIALIZA O LOADING'
            Loading_Inicia(False)

            '01) ALIMENTA OS OBJETOS DA TELA'

            With TblTipos
                ' Any previous recordset is closed, so TblTipos always reflects the record being
                ' loaded and Gravar updates that row.
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_ENTIDADES_TIPO WHERE (CD_TIPO = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Codigo_Pesquisado is cleared right after use, so a later call without a new code
                ' exits at the check above.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                ' Each field is copied only when it holds a valid value. This keeps a missing or
                ' null column from raising an error, and those controls keep the values Type_Cast
                ' left.
                If IsNumeric(.Fields("CD_TIPO").Value) Then lbl_Cod.Text = .Fields("CD_TIPO").Value

                If IsNumeric(.Fields("CD_TIPO").Value) Then txt_Codigo.Text = .Fields("CD_TIPO").Value

                If IsDBNull(.Fields("DS_TIPO").Value) = False Then txt_Tipo.Text = .Fields("DS_TIPO").Value
                If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                '02) ATUALIZA RELACIONAMENTOS'
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                '...LOGIN DO USUARIOS...'
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            'ROTINA DOS CONTROLES DOS BOTOES
            Controla_Botoes(4) 'BOTÃO LOCALIZAR'

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub


    ''' <summary>
    ''' Commands from the notes above: 0 checks the Novo button and offers to save pending edits; 2
    ''' also closes the deleted record's recordset; 1 only clears. Every path then clears the
    ''' controls and applies layout 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        'COMANDOS'
        '00 - SOMENTE CHAMA NA BARRA DE MENU'
        '01 - CHAMA DE DENTRO DAS ROTINAS PARA LIMPAR OS CAMPOS'
        '02 - SOMENTE CHAMA NA EXCLUSÃO'

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' Coming from the menu, an edit in progress (Editar disabled) prompts a save first, so
            ' typed data is not cleared silently.
            If Comando = 0 Then
                '...SE VIER DO BOTAO DE MENU..'
                If btn_Novo.Enabled = False Then Exit Sub
                'VERIFICA SE SALVOU OS DADOS ANTERIORES'
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If

            ElseIf Comando = 2 Then
                'SE VIER DA EXCLUSAO FECHA A TABELA, POIR QUE JA FOI DELETADO. O COMANDO 1 E USADO PARA INICIALIZAR TODOS OS CAMPOS'
                If TblTipos.State = 1 Then TblTipos.Close()
            End If

            'LIMPAR CONTROLES'
            Type_Cast(Me)

            'CONTROLAR BOTOES'
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets before releasing them and the form, so no ADO cursor stays open after
    ''' the window is gone.
    ''' </summary>
    Private Sub frm_Entidades_Tipos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TblTipos.State = 1 Then TblTipos.Close()
            TblTipos = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub frm_Entidades_Tipos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' The save prompt is only offered to users with alter rights.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, and it keeps the window open. Yes saves first.
                    ' No drops the edits and clears the error icons so the check below lets the
                    ' form close.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select

                End If
                ' Closing is blocked while any validation error remains, for example after a Yes
                ' whose save failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher. Each configured key, pressed without Shift, runs one action. The toolbar
    ''' buttons reach this handler by sending the same keys.
    ''' </summary>
    Private Sub frm_Entidades_Tipos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Tipo.Enabled Then txt_Tipo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                'PESQUISAR'
                e.Handled = False
                ' Before searching, an existing record that is still being edited triggers a save
                ' prompt. Answering No only clears the error icons.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_TIPO", "CD_TIPO", 0) = True Then
                        If btn_Editar.Enabled = False Then        'VERIFICA SE OS CAMPOS ESTAO HABILITADOS, CASO SIM ENTAO EXISTEM DADOS ALTERADOS QUE DEVEM SER SALVOS'
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any remaining validation error stops the search so invalid edits are not left
                ' behind.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' frm_Nome tells the shared search window which lookup to run. On return,
                ' Localizar loads whatever code the search left in Codigo_Pesquisado, or does
                ' nothing if none was chosen.
                frm_Nome = $"{Name}_Tipos" 'PARAMETROS PARA ABERTURA DO FRM_PESQUISAS'
                Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Tipos", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                'IMPRIMIR'
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                'EDITAR'
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                'EXCLUIR'
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                'CANCELAR'
                e.Handled = False
                If txt_Tipo.Enabled Then txt_Tipo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                'INFORMACAO_TABELAS'
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_TIPO", "SEL_ENTIDADES_TIPO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                'FECHAR JANELA'
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub frm_Entidades_Tipos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        '...ENTER_TAB
        Try
            ' Enter_Tab receives every key pressed on the form.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub frm_Entidades_Tipos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            ' Permissions must load first, because Novo(0) at the end calls Controla_Botoes, which
            ' reads TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)

            'APLICA LISTA DE DICAS DA BARRA DE MENU'
            Dicas_BarraMenu(Me, bar_Menu)

            'CARREGA AS IMAGENS UTILIZADAS'
            Carrega_Imagens()

            'APLICA AS CONFIGURAÇÕES DO FORMULARIO, COM MOVIMENTAÇÃO'
            Carrega_Configuracoes_Formulario(Me)

            'COLOCA COR AMARELA NOS CONTROLES QUE POSSUEM FOCO'
            Cria_TxtFoco(Me)

            'CONFIGURA AS TABELAS'
            With TblTipos
                ' The recordset gets its connection and client cursor before Localizar or Gravar
                ' opens it.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'INICIAR NOVO REGISTRO'
            Novo(0)

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The click is turned into the configured shortcut key, so mouse and keyboard share
            ' the checks in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records which form started the search before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    Private Sub frm_Entidades_Tipos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '...LOCALIZA OS DADOS PESQUISADOS...'
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When another screen opened this form to show a record, that record is loaded
                    ' once the window is visible.
                    If Codigo_Pesquisado > 0 Then
                        'CHAMA OS DADOS PESQUISADOS NA TELA'
                        Localizar()
                    End If

            End Select
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    '*******************************************************************'
    '*** DAQUI PRA BAIXO SAO AS DULAS VALIDACOES COM JANELAS ABERTAS ***'
    '*******************************************************************'

    Private Sub txt_Tipo_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo.GotFocus
        ' ComFocus receives the hint text shown while the field has focus.
        ComFocus(Me, txt_Tipo, "Nome da Marca.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo.LostFocus
        SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo.KeyPress
        ' Each typed character passes through Letras before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Tipo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo.Validating
        '...FOCO PARA PESQUISA EM OUTRAS TABELAS'
        Try
            ' When the box holds txt_DescCampo, validation is skipped. Otherwise an empty or blank
            ' name sets the required-field error, and any other text clears it.
            If txt_Tipo.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Tipo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "O Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

    '******************************************************'
    '*** DAQUI PRA BAIXO SAO AS VALIDACOES DA OBSERVACAO'
    '******************************************************'

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Only a saved record (numeric lbl_Cod) has a change history to show. frm_Nome passes this
    ''' form's name to the log search window.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        '...VERIFICA SE ALGUM REGISTRO FOI SELECIONADO'
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

        'ABR PESQUISA DE LOG'
        frm_Nome = $"{Name}"
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub
    '****************************************************'
    '*** DAQUI PRA BAIXO SAO AS DULAS VALIDACOES DO CODIGO'
    '****************************************************'

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key's character code goes through Numeros, and the returned code is turned back into
        ' the character placed in the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating

        Try
            ' The code box works only as a search key. A numeric entry looks up that code, and
            ' anything else leaves the screen as it is.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim TblPesquisa As New Recordset

                'INCIALIZA O LOAD DA TELA'
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Sql As String
                With TblPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' CLng turns the text into a whole number before it goes into the query.
                    ' Values outside the Long range raise an error that goes to Trata_Erros.
                    Sql = "SELECT CD_TIPO FROM DBO.TBL_ENTIDADES_TIPO WHERE (CD_TIPO = " & CLng(txt_Codigo.Text) & ")"

                    Abrir_RecordSet($"{System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name, 0, TblPesquisa, Sql)
                    Sql = String.Empty

                    ' A client-side cursor makes RecordCount reliable here. A match is handed to
                    ' Localizar through Codigo_Pesquisado.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_TIPO").Value
                        'CHAMA OS DADOS PESQUISADOS NA TELA'
                        Localizar()
                    Else
                        ' When no match is found, the code box is cleared and the form starts a
                        ' new record, through the menu path that offers to save pending edits.
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                        If txt_Tipo.Enabled Then txt_Tipo.Focus()
                        txt_Codigo.Text = ""
                        Novo(0)
                    End If

                    ' The lookup recordset is local and is closed here on both branches.
                    .Close()
                    TblPesquisa = Nothing

                End With
            End If

            'FINALIZA O LOAD DA TELA'
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Name)
        End Try
    End Sub

End Class
