' Maintains the group records in TBL_MATERIAIS_GRUPO: it creates, loads, edits, deletes and prints
' one record at a time. Every toolbar button sends its configured shortcut key through SendKeys,
' so the KeyDown handler is the single path into Novo, Gravar, Localizar, Relatorio, Alterar,
' Excluir and Cancelar. Two ADODB recordsets live for the whole form: TbPermissoes holds the
' user's X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, and TbGrupo holds the record being shown or
' written. A save calls Localizar to reload the record, and Localizar calls Controla_Botoes(4),
' which sets the buttons and snapshots the screen for the change log. Load must fill TbPermissoes
' before Novo(0) runs, because Controla_Botoes reads it.
Imports ADODB
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class frm_Materiais_Grupo
    ''' <summary>
    ''' Record being shown or saved. Load gives it the connection and a client cursor. Localizar
    ''' closes and reopens it for each code, Gravar opens an empty query when it is closed, and
    ''' Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbGrupo As New Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Every permission check in the form reads X_INCLUIR,
    ''' X_ALTERAR or X_EXCLUIR from its current row.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Screen snapshot taken by Controla_Botoes(4) after each load or save. A one-element array, as
    ''' set by ReDim in the new-record state, means there is no baseline yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous Controla_Botoes(4). It is compared with Vetor_Dados_Atual only
    ''' when it has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Queries SEL_PESQUISA_PERMISSOES_USUARIOS for this form's Name and Codigo_Usuario, loads the
    ''' result into TbPermissoes through Abrir_RecordSet, and adds a read-only suffix to the caption
    ''' when the user has none of the three rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."

            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " +
                                "WHERE (DS_NOMEFORM = '" + Name + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            ' Only the first returned row is tested. An empty result makes the field read fail,
            ' and the error goes to the Catch.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes toolbar images from frm_Principal.img_Menus by fixed index. If the list holds fewer
    ''' than 97 images, Images(96) throws. The buttons assigned before that point keep their images,
    ''' and the error is reported by Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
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

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets editing state and buttons. Comando 1 is the new-record state, 3 is edit and 4 is the
    ''' browse state after a load. Any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three rights gets a locked form whatever Comando is.
            ' Cancelar is not touched in this branch.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo()
                        ' Salvar and Excluir are enabled together only when the user may insert.
                        ' Otherwise the fields stay locked even in the new-record state.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Dropping both snapshots to one element means the first
                        ' Controla_Botoes(4) after saving a new record logs nothing and only
                        ' stores the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Gravar stores SelectedIndex directly in X_ATIVO, so a new record
                        ' defaults to X_ATIVO = 1.
                        cmb_Ativo.SelectedIndex = 1
                        ' Proposed code from Busca_MaxItem on CD_GRUPO. Gravar asks for it again
                        ' only if the text is no longer numeric.
                        txt_Codigo.Text = CStr(Busca_MaxItem("CD_GRUPO", "TBL_MATERIAIS_GRUPO", ""))
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'Editar()
                        ' Without X_ALTERAR this case changes nothing, so Alterar leaves the form
                        ' as it was.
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
                    Case 4 'Gravar() / Localizar() / Excluir() / Cancelar()
                        ' Browse state: fields locked, Salvar, Excluir and Cancelar off, and Novo
                        ' and Editar each follow the user's own right.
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

                        ' Change logging. Example: loading group 5 stores snapshot A in Anterior.
                        ' Editing and saving reloads the record and takes snapshot B here.
                        ' Grava_Vetor_Dados_Tela then receives B and A for code 5, and B becomes
                        ' the new baseline.
                        Vetor_Dados_Atual = CType(Carrega_Vetor_Dados_Tela(Me), String())
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_GRUPO", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the current record. It may save first, then builds a selection formula from
    ''' txt_Codigo and opens rel_Materiais_Grupo.lay through Centra_Relatorio.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' With no numeric code, the record is saved first. If the save did not complete, Salvar
            ' stays enabled or the code is still not numeric, and no report is opened.
            If IsNumeric(txt_Codigo.Text) = False Then
                Call Gravar(0)

                If IsNumeric(txt_Codigo.Text) = False OrElse btn_Salvar.Enabled = True Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If Msgbox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            System.Windows.Forms.Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Set immediately before Centra_Relatorio. For example, code "12" gives
            ' {SEL_MATERIAIS_GRUPO.CD_GRUPO} = 12.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_GRUPO.CD_GRUPO} = " + txt_Codigo.Text

            Call Centra_Relatorio("rel_Materiais_Grupo.lay", "RELAÇÃO DE GRUPOS CADASTRADOS.", "Relatório de Grupos Cadastrados", Nothing, "", 0)

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The guard on btn_Editar makes the shortcut key obey the same state as the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' With a numeric code, edits are discarded by reloading that code from the database. Otherwise
    ''' the screen is reset to a fresh new-record state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(txt_Codigo.Text) = True Then
                ' Codigo_Pesquisado is the input Localizar reads. Localizar sets it back to 0
                ' after opening the query.
                Codigo_Pesquisado = CLng(txt_Codigo.Text)

                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' The button state guards the shortcut, so users without X_EXCLUIR cannot delete by
            ' key.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            System.Windows.Forms.Application.DoEvents()

            ' A numeric code is deleted after confirmation, with No as the default button. For
            ' example, code 7 gives the filter (CD_GRUPO = 7). Any other code only asks whether to
            ' drop the entry, and both paths end in Novo(2).
            If IsNumeric(txt_Codigo.Text) = True Then
                If Msgbox("Confirma Exclusão do Grupo : " + txt_Grupo.Text + "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_MATERIAIS_GRUPO", "(CD_GRUPO = " + txt_Codigo.Text + ")")
            Else
                If Msgbox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Mode 2 skips the save prompt and closes TbGrupo, so the next save starts from a
            ' fresh empty query instead of the row just deleted.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the screen, inserts or updates one row through TbGrupo, then reloads it through
    ''' Localizar. The button guard makes the shortcut a no-op outside edit and new states.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab moves focus off the current field, and the DoEvents below lets it be
            ' processed before the checks, so that field's LostFocus and Validating handlers can
            ' run first.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            System.Windows.Forms.Application.DoEvents()

            ' A code is assigned here if the field was emptied or holds text, so CLng below always
            ' gets a number.
            If IsNumeric(txt_Codigo.Text) = False Then txt_Codigo.Text = CStr(Busca_MaxItem("CD_GRUPO", "TBL_MATERIAIS_GRUPO", ""))

            ' Puts the error on the shared ErrorProvider. Verifica_ErrorProvider then also sees
            ' errors left by the Validating handlers.
            If Trim(txt_Grupo.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nome do Grupo é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            'Se existir algum erro no formulário link(nTabOrder), exibe-o e sai da rotina.

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call Msgbox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbGrupo
                ' State 0 is closed. Filtering on CD_GRUPO = 0 opens an updatable recordset with
                ' the table's columns for AddNew. The connection comes from ActiveConnection set
                ' in Load.
                If .State = 0 Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_GRUPO WHERE (CD_GRUPO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If

                ' A code not yet in the table is inserted, and only inserts write CD_USUARIO.
                ' Otherwise the current row of TbGrupo, which Localizar positioned on this code,
                ' is edited in place.
                If Verifica_Existe(CLng(txt_Codigo.Text), "TBL_MATERIAIS_GRUPO", "CD_GRUPO", 0) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_GRUPO").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_GRUPO").Value = txt_Grupo.Text

                ' Empty or non-numeric input is stored as NULL rather than as text.
                If IsNumeric(txt_Grupo_Mivorio.Text) Then
                    .Fields("CD_GRUPO_MIVORIO_TRIBUTARIO").Value = txt_Grupo_Mivorio.Text
                Else
                    .Fields("CD_GRUPO_MIVORIO_TRIBUTARIO").Value = System.DBNull.Value
                End If

                ' A blank classification is stored as NULL. DS_OBS below is always written as
                ' typed, even when empty.
                If Trim(txt_Classificacao.Text) <> "" Then
                    .Fields("DS_CLASSIFICACAO").Value = txt_Classificacao.Text
                Else
                    .Fields("DS_CLASSIFICACAO").Value = System.DBNull.Value
                End If

                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading refreshes the screen, returns the buttons to browse state and writes the
            ' change log through Controla_Botoes(4).
            Codigo_Pesquisado = CLng(txt_Codigo.Text)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            ' State 1 is open. CancelUpdate discards a pending AddNew or field edits, so the
            ' recordset is not left in edit mode for the next save.
            If TbGrupo.State = 1 Then TbGrupo.CancelUpdate()

            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado from SEL_MATERIAIS_GRUPO into the
    ''' controls, then switches to browse state.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no code was requested, which is the value left after every previous load.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String

            With TbGrupo
                ' Reopening the same object is what leaves TbGrupo positioned on the loaded row
                ' for a later Gravar.
                If .State = 1 Then .Close()

                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_GRUPO WHERE (CD_GRUPO = " + CStr(Codigo_Pesquisado) + ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' For an unknown code, Loading_Fim is called, the next free code is proposed and
                ' the method returns before Controla_Botoes, so the button state stays as it was.
                ' TbGrupo remains open on an empty result.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)

                    txt_Codigo.Text = CStr(Busca_MaxItem("CD_GRUPO", "TBL_MATERIAIS_GRUPO", ""))
                    Exit Sub
                Else
                    ' NULL columns leave their control as Type_Cast left it at the start of this
                    ' method.
                    If IsNumeric(.Fields("CD_GRUPO").Value) = True Then txt_Codigo.Text = .Fields("CD_GRUPO").Value
                    If IsNumeric(.Fields("CD_GRUPO_MIVORIO_TRIBUTARIO").Value) = True Then txt_Grupo_Mivorio.Text = .Fields("CD_GRUPO_MIVORIO_TRIBUTARIO").Value
                    If Not IsDBNull(.Fields("DS_GRUPO").Value) Then txt_Grupo.Text = .Fields("DS_GRUPO").Value
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                    If Not IsDBNull(.Fields("DS_CLASSIFICACAO").Value) Then txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    ' The stored number is used as the combo index. A NULL here makes
                    ' Convert.ToInt32 throw, so the Catch runs and the browse state is not
                    ' applied.
                    cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                    System.Windows.Forms.Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With

            ' Unless the form is working in the "CHAMOU_CADASTRO" flow, txt_DescCampo takes the
            ' focused control's text. The Validating handlers exit when the text still equals it,
            ' so a reload does not trigger a new lookup.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then txt_DescCampo = ActiveControl.Text
            End If

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the form in new-record state. Comando 0 is a user request, guarded by the Novo button
    ''' and a save prompt. Comando 2 comes after a delete and closes TbGrupo. Other values skip both
    ''' steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar means unsaved edit or new state. If the save did not complete,
                ' Salvar stays enabled and the method stops, keeping the typed data.
                If btn_Editar.Enabled = False Then
                    If Msgbox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' Closing TbGrupo forces Gravar to reopen it empty before the next insert.
            If Comando = 2 Then
                If TbGrupo.State = 1 Then TbGrupo.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Releases both recordsets before Libera_Form, closing each one only if it is open.
    ''' </summary>
    Private Sub frm_Materiais_Grupo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbGrupo.State = 1 Then TbGrupo.Close()
            TbGrupo = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher. The buttons arrive here as keystrokes, and each Cd_ code acts only
    ''' without Shift. Handled stays False so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Materiais_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False

                Call Novo(0)

                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' In edit or new state with an existing code, a save is offered before searching.
                ' Answering No clears the pending field errors instead.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_GRUPO", "CD_GRUPO", 0) = True Then
                            If Msgbox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Remaining field errors block the search, so unsaved invalid data is not
                ' replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                frm_Nome = Me.Name

                ' frm_Nome is set to this form's name before the search form opens. Localizar then
                ' loads Codigo_Pesquisado, and does nothing when no code was set.
                Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False

                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus moves to the code field before Cancelar reloads or resets the screen.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Passes the table and the view this form reads from.
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_GRUPO", "SEL_MATERIAIS_GRUPO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        Try
            Call ComFocus(Me, txt_Grupo, "Nome da Grupo.", 0)
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each typed character passes through Letras before it reaches the text box.
    ''' </summary>
    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        Try
            Call SemFocus(Me, txt_Grupo, 1)
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Marks the group name as required. An unchanged value, one still equal to txt_DescCampo, is
    ''' not checked again, and a non-blank value clears the error by setting an empty message.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Grupo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nome do Grupo é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Braces are SendKeys syntax for a named key, so the click runs the same KeyDown
            ' branch, with its guards, as the shortcut.
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Localizar compares frm_Chamou with "CHAMOU_CADASTRO", so a search started from this
            ' button still updates txt_DescCampo after loading.
            frm_Chamou = Me.Name

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Grupo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Runs after Load has already set the new-record state. When the form is in the
            ' "CHAMOU_CADASTRO" flow with a positive code, that record replaces the blank screen.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Grupo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions must be loaded first, because Novo(0) below reaches Controla_Botoes,
            ' which reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' TbGrupo's connection and cursor are set here once, because its later Open calls pass
            ' no connection.
            With TbGrupo
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with the edit right are asked about unsaved data, detected by a disabled Editar.
    ''' Yes saves, No drops the field errors and disposes the form when the MDI parent is closing,
    ''' and Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Materiais_Grupo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?",
                                       MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True

                            Exit Sub
                    End Select
                End If

                ' After Yes or No, any error still on the provider cancels the close, so a save
                ' that failed validation keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código do Grupo.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The key's character code passes through Numeros, and the result replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Try
            Call SemFocus(Me, txt_Codigo, 1)
        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Typing an existing code loads that record. For example, entering 7 when group 7 exists runs
    ''' Localizar for 7. An unknown or non-numeric code leaves the screen unchanged for a new entry.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then
                ' A local recordset is used so the lookup does not disturb TbGrupo's current row.
                Dim Recordset As ADODB.Recordset = New RecordsetClass

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

                System.Windows.Forms.Application.DoEvents()

                Dim SQL As String

                With Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_GRUPO FROM DBO.TBL_MATERIAIS_GRUPO WHERE (CD_GRUPO = " + txt_Codigo.Text + ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Recordset, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = CLng(.Fields("CD_GRUPO").Value)

                        Call Localizar()
                    End If
                    ' Closed whether or not a row was found, then released below.
                    .Close()
                End With

                Recordset = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception
            Call Trata_Erros(Err.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for a record with a numeric code, and frm_Nome is set to this
        ' form's name before the log form opens.
        If IsNumeric(txt_Codigo.Text) = True Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_Grupo_Mivorio_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo_Mivorio.GotFocus
        Call Procedures.ComFocus(Me, txt_Grupo_Mivorio, "Código do Grupo Mivorio.", 0)
    End Sub
    Private Sub txt_Grupo_Mivorio_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo_Mivorio.LostFocus
        Call Procedures.SemFocus(Me, txt_Grupo_Mivorio, 1)
    End Sub
    Private Sub txt_Grupo_Mivorio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo_Mivorio.KeyPress
        ' Same numeric filter as the code field.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        Call Procedures.ComFocus(Me, txt_Classificacao, "Classificação.", 0)
    End Sub
    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        Call Procedures.SemFocus(Me, txt_Classificacao, 1)
    End Sub
    Private Sub txt_Classificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Same letter filter as the group name field.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub
End Class
