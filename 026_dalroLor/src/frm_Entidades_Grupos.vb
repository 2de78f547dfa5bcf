' Maintains entity-group records in TBL_ENTIDADES_GRUPO through ADO recordsets: a group is looked
' up by code, loaded into the screen, edited, saved, deleted or printed. Each toolbar button sends
' its configured key with SendKeys, so actions run through the KeyDown handler, which calls Novo,
' Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio. The permission row in TbPermissoes
' is loaded first on Load, because Controla_Botoes and several handlers read its X_INCLUIR,
' X_ALTERAR and X_EXCLUIR flags. Button state doubles as edit state: a disabled Editar means the
' screen holds new or unsaved data, and a still-enabled Salvar after Gravar means the save did not
' finish. A successful Gravar ends in Localizar, which reloads the row and calls
' Controla_Botoes(4), where the before and after snapshots are compared for the change log.
Imports ADODB
Imports System.ComponentModel

Public Class frm_Entidades_Grupos
    ''' <summary>
    ''' TbGrupo holds the group row on screen and is reused for editing: Localizar opens it on the
    ''' view, Gravar either edits that open row or reopens it empty for an insert, and Novo(2) and
    ''' FormClosed close it. TbPermissoes holds this user's flags for this form and is read by many
    ''' handlers, so it must stay open while the form lives.
    ''' </summary>
    Dim TbGrupo As New ADODB.Recordset, TbPermissoes As New ADODB.Recordset
    'Vetores para Alteração
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String

#Region "DECLARAÇÂO DE PROCEDIMENTOS E FUNÇÕES"
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim sSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
            "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sSql)
            sSql = StrDup(0, vbNullChar)

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then ' Somente Leitura
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are assigned by fixed position in the main form's shared image list, so these indexes
    ''' must match that list's order; an index past its count raises an error that goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for one screen mode: 1 prepares a new record, 3 enters edit mode, 4
    ''' is the loaded or saved state. Without any of the three permissions the form is forced
    ''' read-only whatever the mode; other Comando values change only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'Barra de Menu / Localizar Cadastro
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then ' Somente Leitura
                Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Fields and Salvar open only with X_INCLUIR. Excluir is enabled with them,
                    ' and for a record with no code it acts as "cancel entry" (see Excluir).
                    Case 1 ' Novo Registro
                        'Libera Campos
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element marks that no record has been
                        ' loaded yet, so the next mode 4 writes no change log, since that check
                        ' needs more than one element.
                        ReDim Vetor_Dados_Atual(0) : ReDim Vetor_Dados_Anterior(0)

                        'Desativa Botoes
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        'Sugestao de Numeracao
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_GRUPO", "TBL_ENTIDADES_GRUPO", "")

                        'Limpa os ErrorProviders 
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode. Without X_ALTERAR nothing in this case runs, so fields and
                    ' buttons keep the state they already had.
                    Case 3
                        'Verifica Permissao do Botao *******************************************************************************************************************************************
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            'Libera Campos
                            Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    Case 4 ' Gravar
                        'Inativa Campos
                        Habilita_Campo(2, Me)

                        'Ativa Botoes
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        'Limpa os ErrorProviders 
                        frm_Principal.ErrorProvider.Clear()

                        'Vetores para Log Alteração
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' A log is written only when the previous snapshot came from an earlier
                        ' load and Carrega_Vetor_Dados_Tela returned more than one element.
                        ' Example: open group 5 (Localizar, mode 4, previous has 1 element, no
                        ' log, previous becomes the screen), press Editar, change the name, save
                        ' (Gravar, Localizar, mode 4, previous now holds the old screen, so both
                        ' arrays go to Grava_Vetor_Dados_Tela). A new record started by mode 1
                        ' gets no log on its first save.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_GRUPO", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Becomes the baseline for the next save, so a later edit is compared with
                        ' what was last loaded.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current group. A record with no code is saved first, and printing stops if the
    ''' save still leaves it without one; a saved record in edit mode is offered a save when the
    ''' user may change records.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Monta Fórmula para Relatório
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_GRUPO.CD_GRUPO} = " & Me.lbl_Cod.Text


            ' Ds_Formula_Relatorio, set just above, restricts the report to the current code; for
            ' code 12 it reads {SEL_ENTIDADES_GRUPO.CD_GRUPO} = 12.
            Centra_Relatorio("rel_Entidade_Grupos.lay", "RELAÇÃO DE GRUPOS DE ENTIDADES CADASTRADAS.", "Relatório de Grupo de Entidades", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when Editar is enabled, which mode 4 grants only with X_ALTERAR; focus goes to the
    ''' name only if mode 3 actually enabled it.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Me.btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If Me.txt_Grupo.Enabled = True Then Me.txt_Grupo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved edits: a saved record is re-read from the database through Localizar, while
    ''' one with no code is restarted as a new record through mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current group after a confirmation whose default answer is No (DefaultButton2).
    ''' A record with no code has nothing to delete, so the same action only asks to abandon the
    ''' entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Grupo : " & Me.txt_Grupo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)

                'Exclui - Grupo de Entidades
                Deleta_Dados("TBL_ENTIDADES_GRUPO", "(CD_GRUPO = " & Me.lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Both paths end in Novo(2), which skips the save prompt of mode 0 and closes TbGrupo,
            ' so the next Gravar opens an empty recordset instead of editing the removed row.
            Novo(2)
            If Me.txt_Grupo.Enabled = True Then Me.txt_Grupo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the screen and writes it to TbGrupo. Callers see success only through the buttons:
    ''' the closing Localizar runs mode 4 and disables Salvar, while a validation stop or an error
    ''' leaves Salvar enabled, which Novo checks after calling this.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            'Atualiza Campos /*  AddNew ou Edit /* Comando 1 = Novo / 2 = Editar ************
            If Me.btn_Salvar.Enabled = False Then Exit Sub

            ' The TAB keystroke, processed by the DoEvents below, moves focus so the field being
            ' typed in gets a chance to run its Validating handler before the checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            'INÍCIO VALIDAÇÃO DADOS ************************************************************************************************************
            If Trim(Me.txt_Grupo.Text) = vbNullString Then : Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grupo, "Nome do Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft) : End If
            'FIM VALIDAÇÃO DADOS *************************************************************************************************************

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any error still flagged on this form's controls stops the save, not only the
                ' name check above; focus is then sent to a flagged field.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With TbGrupo
                Dim sSql As String = vbNullString
                ' ADO State 0 is closed: nothing has been loaded since form load or Novo(2), so a
                ' recordset is opened on a code of 0 only to give AddNew the table's columns. Open
                ' gets no connection argument and relies on ActiveConnection set in Load.
                If .State = 0 Then
                    sSql = "SELECT * FROM DBO.TBL_ENTIDADES_GRUPO WHERE (CD_GRUPO = 0)"
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    sSql = StrDup(0, vbNullChar)
                Else
                    ' An open recordset while the screen has no numeric code still holds a
                    ' previous record's row (Novo(0) and Cancelar do not close it), so it is
                    ' reopened empty; otherwise the row loaded by Localizar is edited in place.
                    If IsNumeric(Me.lbl_Cod.Text) = False Then
                        .Close()
                        sSql = "SELECT * FROM DBO.TBL_ENTIDADES_GRUPO WHERE (CD_GRUPO = 0)"
                        .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        sSql = StrDup(0, vbNullChar)
                    End If
                End If

                ' Only inserts set CD_USUARIO, the creating user; CD_USUARIOAT and DT_ATUALIZACAO
                ' are written on every save, the date taken from Busca_DataHora_Servidor.
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_GRUPO").Value = Me.txt_Grupo.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ''NOVOS CAMPOS 
                .Fields("X_ACODE").Value = Me.cmb_Acode.SelectedIndex
                ' Both combo boxes store their SelectedIndex, not their text, and Localizar puts
                ' the stored number back as SelectedIndex, so the order of their items must stay
                ' fixed.
                .Fields("X_INTEGRACAO_PEDIDO_WEB").Value = Me.cmb_Integracao_web.SelectedIndex
                ' FIM 

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For an insert the new code is read back after Update; this must come before
            ' Localizar, which reloads by that code.
            If IsNumeric(Me.lbl_Cod.Text) = False Then Me.lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_GRUPO")

            Codigo_Pesquisado = Me.lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending field changes are cancelled only when the recordset is open and positioned
            ' on a row, since CancelUpdate at BOF or EOF would itself fail inside the handler.
            If TbGrupo.State = 1 AndAlso Not TbGrupo.BOF AndAlso Not TbGrupo.EOF Then TbGrupo.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the group whose code is in the shared Codigo_Pesquisado; a code of 0 means nothing to
    ''' load. If no row has the code, reading its fields at EOF raises an error that goes to
    ''' Trata_Erros. The recordset stays open afterwards because Gravar edits this same row.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            With TbGrupo
                If .State = 1 Then .Close()

                Dim sSql As String = "SELECT CD_GRUPO, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, DS_GRUPO, DT_CADASTRO, DT_ATUALIZACAO, X_ACODE, X_INTEGRACAO_PEDIDO_WEB " & _
                                     "FROM DBO.SEL_ENTIDADES_GRUPO " & _
                                     "WHERE (CD_GRUPO = " & Codigo_Pesquisado & ")"
                ' Codigo_Pesquisado is reset right after opening, so a later call does not reload
                ' the same code by accident.
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0
                sSql = StrDup(0, vbNullChar)

                ' Text and date fields are copied only when they hold usable values, so NULL
                ' columns leave their controls as Type_Cast left them; the two combo values are
                ' converted directly, so a NULL there raises an error handled by Trata_Erros.
                If IsNumeric(.Fields("CD_GRUPO").Value) = True Then Me.lbl_Cod.Text = .Fields("CD_GRUPO").Value
                If IsNumeric(.Fields("CD_GRUPO").Value) = True Then Me.txt_Codigo.Text = .Fields("CD_GRUPO").Value

                'Campos de Atualização ********************************************************************************
                If IsDBNull(.Fields("DS_GRUPO").Value) = False Then Me.txt_Grupo.Text = .Fields("DS_GRUPO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                Me.cmb_Acode.SelectedIndex = Convert.ToInt32(.Fields("X_ACODE").Value)
                Me.cmb_Integracao_web.SelectedIndex = Convert.ToInt32(.Fields("X_INTEGRACAO_PEDIDO_WEB").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                'Campos de Relacionamento *************************************************************************
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' Both Validating handlers exit when their text equals txt_DescCampo, so storing the
            ' focused control's text here keeps the freshly loaded value from being re-validated.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Mode 4 disables Salvar and records the loaded screen as the baseline for the change
            ' log.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request: it does nothing while Novo is disabled,
    ''' and in edit mode it offers to save first, stopping if the save left Salvar enabled. Comando
    ''' 2, used after deletion, skips those checks and closes TbGrupo.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then If TbGrupo.State = 1 Then TbGrupo.Close()

            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONFIGURAÇÃO DO FORM"
    ''' <summary>
    ''' Both recordsets are closed only when open (State 1) before being released, then Libera_Form
    ''' is called for the form.
    ''' </summary>
    Private Sub frm_Entidades_Grupos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbGrupo.State = 1 Then TbGrupo.Close()
            TbGrupo = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save when the user may change records and Editar is disabled. Cancel keeps the
    ''' form open; No clears the flagged errors and, when the MDI parent is closing, disposes the
    ''' form directly; Yes runs Gravar.
    ''' </summary>
    Private Sub frm_Entidades_Grupos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then    'VERIFICA PERMISSAO PARA ALTERAR ******************************************************************************************************
                If Me.btn_Editar.Enabled = False Then    'SE BOTAO EDITAR ESTIVER DESABILITADO
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                        Case MsgBoxResult.Yes
                            Gravar(0)
                    End Select
                End If
                ' The close is cancelled whenever errors remain flagged, which covers a Yes whose
                ' save stopped on validation; after No the errors were cleared just above.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches every action: the configured key codes arrive from the keyboard or from the
    ''' toolbar buttons, which send the same keys. Each branch requires Shift not held and returns
    ''' after one action.
    ''' </summary>
    Private Sub frm_Entidades_Grupos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If Me.txt_Grupo.Enabled = True Then Me.txt_Grupo.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                'Validação Ponto de Pesquisa - Caso o Usuário teve Alterações e não Salvou, antes de Pesquisar, Ele Salva *****************************
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        ' Before searching, an unsaved record accepted by Verifica_Localizar can
                        ' be saved; answering No clears the flagged errors so the check below does
                        ' not block the search.
                        If Verifica_Localizar(Me.lbl_Cod.Text, "TBL_ENTIDADES_GRUPO", "CD_GRUPO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0) 'Salva Registro em Aberto
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' A save that stopped on validation leaves errors flagged and cancels the search.
                ' frm_Nome is set before the search form opens; if Codigo_Pesquisado is still 0
                ' afterwards, Localizar returns without changes.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name & "_Grupos"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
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
                If Me.txt_Grupo.Enabled = True Then Me.txt_Grupo.Focus()
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_GRUPO", "SEL_ENTIDADES_GRUPO")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Grupos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes fields, and TbGrupo needs its connection and client cursor before any Open,
    ''' since Gravar and Localizar open it without a connection argument.
    ''' </summary>
    Private Sub frm_Entidades_Grupos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            'Necessário para Pegar a Permissão / Acessado de Outros Pontos
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbGrupo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "VALIDAÇÃO DE DADOS"
    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        ComFocus(Me, Me.txt_Grupo, "Nome do Grupo.", 0)
    End Sub

    Private Sub txt_Grupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Each typed character passes through Letras, and whatever it returns is what the text box
        ' receives.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, Me.txt_Grupo, 1)
    End Sub

    ''' <summary>
    ''' Flags a blank name on the shared ErrorProvider, the same rule Gravar checks again before
    ''' saving; unchanged text, compared with txt_DescCampo, is skipped.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If Me.txt_Grupo.Text = txt_DescCampo Then Exit Sub
            If Trim(Me.txt_Grupo.Text) = vbNullString Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grupo, "O Nome do Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grupo, vbNullString, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


#Region "BOTOES PARA PERMISSOES E ACESSOS"
    ''' <summary>
    ''' Buttons do not call the actions themselves; each sends the key assigned to its action,
    ''' wrapped in braces for SendKeys, so KeyDown runs the same code as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form before the search key is sent, which the keyboard
            ' shortcut alone does not do.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CONFIGURAÇÕES"
    ''' <summary>
    ''' When another screen set frm_Nome to "CHAMOU_CADASTRO", the record in Codigo_Pesquisado is
    ''' loaded once this form is visible.
    ''' </summary>
    Private Sub frm_Entidades_Grupos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History exists only for saved records, so nothing happens without a numeric code; frm_Nome
    ''' carries this form's name to the log window.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
#End Region


    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, Me.txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key is turned into its character code, passed through Numeros and turned back into a
        ' character, which replaces the typed key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, Me.txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' The code field is for lookup only. A numeric code is checked against TBL_ENTIDADES_GRUPO
    ''' with a short-lived recordset; a hit loads it through Localizar, while a miss warns, empties
    ''' the field and calls Novo(0), which may first ask to save the open record. Non-numeric text
    ''' skips the lookup.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If Me.txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Codigo.Text) Then
                Dim TbPesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()

                With TbPesquisa
                    Dim sSql As String
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_GRUPO " & _
                            "FROM DBO.TBL_ENTIDADES_GRUPO " & _
                            "WHERE (CD_GRUPO = " & Me.txt_Codigo.Text & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, sSql)
                    sSql = StrDup(0, vbNullChar)

                    ' RecordCount gives the real count here because the recordset uses a
                    ' client-side cursor.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_GRUPO").Value
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & _
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If Me.txt_Grupo.Enabled = True Then Me.txt_Grupo.Focus()
                        Me.txt_Codigo.Text = vbNullString
                        Novo(0)
                    End If
                    .Close()
                    TbPesquisa = Nothing
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
