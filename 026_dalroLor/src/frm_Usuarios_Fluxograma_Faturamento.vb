Imports System.ComponentModel
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_Usuarios_Fluxograma_Faturamento
    ''' <summary>
    ''' Form-level recordset shared by Gravar and Localizar. Localizar leaves it open and positioned
    ''' on the row it found, so the next Gravar writes to that row instead of adding one. Load gives
    ''' it the shared connection and a client cursor. Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbFluxograma As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the logged user, filled at Load by Get_Permissao_Usuario.
    ''' Every later permission check reads X_INCLUIR, X_ALTERAR and X_EXCLUIR directly from its
    ''' current row, so Load must run before any of them.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    '----------------------------------------------------------------------------------------------------
    Private Linha_Atual As Integer
    '----------------------------------------------------------------------------------------------------
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Together with Vetor_Dados_Atual above, holds field snapshots returned by
    ''' Carrega_Vetor_Dados_Tela. Controla_Botoes(1) shrinks both back to a single element.
    ''' Controla_Botoes(4) treats a single-element Vetor_Dados_Anterior as "no baseline yet".
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

#Region "PERMISSÕES DE ACESSO BD"
    ''' <summary>
    ''' Opens TbPermissoes on the permission view, filtered by this form's Name and the logged
    ''' user's code, and marks the caption read-only when all three permission flags are False. It
    ''' has no Return statement, so its Byte result is always 0. Load fills TbPermissoes through
    ''' Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor gives the recordset its own copy of the rows.
                ' Abrir_RecordSet receives the already configured recordset together with the
                ' query.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                '------------------------------------------------------------------------------------------------
                Dim Ie As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                                   "(DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                   "(CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ie)
                '------------------------------------------------------------------------------------------------
                Ie = String.Empty
                '------------------------------------------------------------------------------------------------
                If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
                '------------------------------------------------------------------------------------------------
            End With
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '----------------------------------------------------------------------------------------------------------------- 
    End Function

    ''' <summary>
    ''' Takes every toolbar icon from frm_Principal.img_Menus by fixed position (index 3 is not used
    ''' here), so reordering that shared image list changes these icons. Load calls it once, before
    ''' the form's configuration is applied.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            '
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets button states and field editability for a screen mode. Comando 1 prepares a new entry,
    ''' 3 enters edit mode, and 4 is the idle/viewing mode after a load, save or cancel. Any other
    ''' value only updates the status bar. The read-only check comes first and overrides the
    ''' requested mode entirely.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                '-----------------------------------------------------------------------------------------------------------------
                Select Case Comando
                    Case 1 ' novo
                        '--------------------------------------------------------------------
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means the next
                        ' Controla_Botoes(4) only stores a baseline and does not compare a new
                        ' entry against the record shown before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        ' Leaving Novo and Editar disabled marks a pending entry. Relatorio,
                        ' Novo(0) and FormClosing treat a disabled btn_Editar as unsaved work and
                        ' offer to save it. The next item number then comes from Busca_MaxItem,
                        ' limited to the code shown in frm_Usuarios.lbl_Cod.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The combo's selected index is what Gravar stores in X_AVANCA_STATUS, so
                        ' a new entry starts with stored value 1.
                        cmb_Avanca_Status.SelectedIndex = 1
                        If txt_Status.Enabled Then txt_Status.Focus()
                        '--------------------------------------------------------------------
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                        '--------------------------------------------------------------------
                        frm_Principal.ErrorProvider.Clear()
                        '--------------------------------------------------------------------
                    Case 3 'editar
                        '--------------------------------------------------------------------
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            ' Edit mode needs X_ALTERAR. Without it this branch changes nothing,
                            ' and the screen stays as Controla_Botoes(4) left it. Delete in edit
                            ' mode additionally needs X_EXCLUIR.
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
                    ' Returns to viewing mode. Fields are locked and Save, Delete and Cancel are
                    ' off. New and Edit follow their own flags, so a user with only X_ALTERAR can
                    ' still edit the loaded row but never start a new one.
                    Case 4 'depois de cancelar, salvar ou editar
                        '--------------------------------------------------------------------
                        Call Habilita_Campo(2, Me)
                        '--------------------------------------------------------------------
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        '--------------------------------------------------------------------
                        btn_Salvar.Enabled = False
                        '--------------------------------------------------------------------
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        '--------------------------------------------------------------------
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        '--------------------------------------------------------------------
                        frm_Principal.ErrorProvider.Clear()
                        '--------------------------------------------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Grava_Vetor_Dados_Tela only runs when a baseline from an earlier
                        ' Controla_Botoes(4) exists. Example: Localizar loads item 2 and finds a
                        ' one-element Vetor_Dados_Anterior, so it only stores the snapshot. The
                        ' user then edits and saves, Gravar calls Localizar again, and this time
                        ' both snapshots go to Grava_Vetor_Dados_Tela with the row's CD_ID from
                        ' lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        '--------------------------------------------------------------------
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '--------------------------------------------------------------------
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Local Área de Rotinas"
    ''' <summary>
    ''' Parses the code of the user being configured from ed_Usuario_Fluxo. Carrega_Dados_Cabecalho
    ''' fills that field from frm_Usuarios, so it must have run first. Empty or non-numeric text
    ''' makes Convert.ToInt64 throw, and the caller's Catch passes the error to Trata_Erros.
    ''' </summary>
    Private Function Codigo_Usuario_Fluxo() As Long
        Return Convert.ToInt64(ed_Usuario_Fluxo.Text.Trim())
    End Function

    ''' <summary>
    ''' Prints after making sure the shown record is saved. A never-saved entry is saved first; if
    ''' Gravar refuses it (validation, duplicate status or no Save right), lbl_ID stays non-numeric
    ''' and printing stops. A saved record still in edit mode only gets an optional prompt.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                '-----------------------------------------------------------------------------------------------------------------
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
                '-----------------------------------------------------------------------------------------------------------------
            End If
            '------------------------------------------------------------------------------------------------
            st_Status.Text = "Aguarde... Configurando Relatório."
            ' Centra_Relatorio is given no filter argument of its own. The selection formula
            ' travels through the global Variaveis.Ds_Formula_Relatorio, so it must be set, as
            ' below, before that call.
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '-----------------------------------------------------------------------------------------------------------------
            Variaveis.Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_CODUSUARIO} = " & Codigo_Usuario_Fluxo()
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches a loaded record into edit mode. The btn_Editar check makes the shortcut key obey
    ''' the same permission and mode rules as the button, since Controla_Botoes only enables it in
    ''' viewing mode with X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            '-----------------------------------------------------------------------------------------------------------------
            Call Controla_Botoes(3)
            If txt_Status.Enabled Then txt_Status.Focus()
            '-----------------------------------------------------------------------------------------------------------------
            st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A saved record is re-read from the database through Localizar,
    ''' which also restores viewing mode. A new entry is cleared and restarted as a fresh new entry.
    ''' </summary>
    Private Sub Cancelar()
        Try
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar takes its item number from the shared Codigo_Pesquisado and the user
                ' code from frm_Usuarios, so the item shown in ed_Item is what gets reloaded.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown row, or abandons an unsaved entry. Both paths end by reloading the grid
    ''' and starting a fresh entry with Novo(2). A "No" answer at either prompt exits before
    ''' anything changes.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            '-----------------------------------------------------------------------------------------------------------------
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels the
                ' deletion.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Status.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' The row is deleted by user code plus item number, not by CD_ID, so it depends on
                ' item numbers being unique per user, which Atualiza_Item's renumbering keeps
                ' contiguous.
                Call Deleta_Dados("TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", "(CD_CODUSUARIO = " & Codigo_Usuario_Fluxo() & ") AND (CD_ITEM = " & Convert.ToInt64(ed_Item.Text.Trim()) & ")")
                '-----------------------------------------------------------------------------------------------------------------
                Linha_Atual = Linha_Atual - 1
                ' Closes the gap left by the deletion. Example: deleting item 2 of items 1, 2 and
                ' 3 leaves 1 and 3, which Atualiza_Item renumbers to 1 and 2.
                Call Atualiza_Item()
            Else
                '--------------------------------------------------------------------
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                '-----------------------------------------------------------------------------------------------------------------
            End If
            '-----------------------------------------------------------------------------------------------------------------
            Call Carrega_Grid_Itens()
            ' Comando 2 skips Novo's permission and unsaved-work checks and closes TbFluxograma,
            ' so the next Gravar does not write to the row that was just deleted or abandoned.
            Call Novo(2)
            If txt_Status.Enabled Then txt_Status.Focus()
            st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the shown entry. A new entry (lbl_ID not numeric) is added through
    ''' AddNew; a saved one is updated through the row Localizar left open. On success the record is
    ''' reloaded, the grid refreshed and, when X_Novo_Registro_Item is set, a new entry started. Any
    ''' validation failure exits before the database is touched.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            ' Saving needs btn_Salvar enabled, which Controla_Botoes only does in new or edit mode
            ' with the matching right. The TAB queued right after this check moves focus out of
            ' the field being typed in.
            If btn_Salvar.Enabled = False Then Exit Sub
            '-----------------------------------------------------------------------------------------------------------------
            System.Windows.Forms.SendKeys.Send("{TAB}")
            '-----------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents also processes the queued TAB, so the field being left runs its Validating
            ' handler and sets or clears its ErrorProvider mark before the checks below read those
            ' marks.
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            If Not IsNumeric(txt_Status.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '-----------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_Status.Text) Then
                ' A status already linked to this user is refused; the row being saved is left out
                ' by its item number.
                '------------------------------------------------------------------------------------------------
                If Busca_Count("TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", "CD_CODUSUARIO = " & Codigo_Usuario_Fluxo() & " AND CD_STATUS = " & Convert.ToInt64(txt_Status.Text.Trim()) & " AND CD_ITEM <> " & CLng(Val(ed_Item.Text))) > 0 Then
                    '------------------------------------------------------------------------------------------------
                    MsgBox("O Status Solicitado já esta vinculado para o Usuário Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    ' Example: user 5 has item 1 with status 10 and item 2 with status 20.
                    ' Changing item 2 to status 10 counts item 1 and is refused. Saving item 2
                    ' again with status 20 excludes item 2 itself, so the count is 0 and the save
                    ' goes ahead.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status já esta vinculado para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    txt_Status.Focus()
                    Exit Sub
                    '------------------------------------------------------------------------------------------------                 
                End If
                '-----------------------------------------------------------------------------------------------------------------
            End If
            '-----------------------------------------------------------------------------------------------------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any control still carrying an ErrorProvider mark blocks the save, including the
                ' required-status mark set above and a failed lookup from txt_Status_Validating.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '--------------------------------------------------------------------------------------------------------------
            'inclusão
            '-----------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            '-----------------------------------------------------------------------------------------------------------------
            Dim Ie As String
            '-----------------------------------------------------------------------------------------------------------------
            With TbFluxograma
                ' A new entry is not added to the view row a load left open.
                If Not IsNumeric(lbl_ID.Text) Then Fechar_Recordset(TbFluxograma)
                ' State 0 is a closed recordset, which always happens for a new entry because of
                ' the close just above. The WHERE clause only selects rows with user code 0, and
                ' the open recordset is used to add the new row.
                If .State = 0 Then
                    Ie = "SELECT * FROM DBO.TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO WHERE (CD_CODUSUARIO = 0)"
                    ' Type.Missing leaves the connection to the ActiveConnection set in Load. A
                    ' dynamic cursor with pessimistic locking makes the recordset updatable for
                    ' AddNew and Update.
                    .Open(Ie, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ie = String.Empty
                End If
                '-----------------------------------------------------------------------------------------------------------------
                If Not IsNumeric(lbl_ID.Text) Then
                    ' Only a new row gets AddNew and CD_USUARIO. CD_USUARIOAT and DT_ATUALIZACAO
                    ' below are written on every save, both using the logged user's code or the
                    ' time at that moment.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If
                '-----------------------------------------------------------------------------------------------------------------
                .Fields("CD_CODUSUARIO").Value = ed_Usuario_Fluxo.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_STATUS").Value = txt_Status.Text
                ' The combo's index, not its text, is stored. Localizar sets SelectedIndex back
                ' from X_AVANCA_STATUS, so reordering the combo's items changes the meaning of
                ' stored rows.
                .Fields("X_AVANCA_STATUS").Value = cmb_Avanca_Status.SelectedIndex
                '
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' If Update fails, the Catch below cancels the pending edit so the recordset is
                ' not left in edit state.
                .Update()
            End With
            ' -------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            '-----------------------------------------------------------------------------------------------------------------
            If Not IsNumeric(lbl_ID.Text) Then
                ' A new row's CD_ID comes from Busca_Identity right after the insert. Localizar
                ' then reloads the row by item number, which refreshes lbl_ID from CD_ID and
                ' leaves TbFluxograma open on it, so the next save is an update.
                lbl_ID.Text = Busca_Identity("TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                '-----------------------------------------------------------------------------------------------------------
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If
            '--------------------------------------------------------------------------------------------------------------------
            Call Carrega_Grid_Itens()
            ' The global X_Novo_Registro_Item makes a successful save start another entry by
            ' sending the New key back through KeyDown.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")
            End If
            '-----------------------------------------------------------------------------------------------------------------
            st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            ' State 1 is an open recordset. CancelUpdate is only attempted when the recordset is
            ' open and positioned on a record.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one row of the view by the flow user's code from frm_Usuarios and the item in
    ''' Codigo_Pesquisado, fills the controls, refreshes the header and returns to viewing mode. A
    ''' Codigo_Pesquisado of 0 means there is nothing to look up, and the routine does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            '--------------------------------------------------------------------------------------------------------------
            If Codigo_Pesquisado = 0 Then Exit Sub
            '--------------------------------------------------------------------------------------------------------------
            Call Type_Cast(Me)
            '--------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            '--------------------------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            '-----------------------------------------------------------------------------------------------------------------
            Dim Ie As String
            '-----------------------------------------------------------------------------------------------------------------
            With TbFluxograma
                ' An ADO recordset cannot be opened while it is already open, so the one left by
                ' an earlier Localizar is closed first.
                If .State = 1 Then .Close()
                '-----------------------------------------------------------------------------------------------------------------
                Ie = "SELECT * FROM DBO.SEL_USUARIOS_FLUXOGRAMA_FATURAMENTO WHERE (CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                '
                .Open(Ie, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Clearing the shared item number right after the query means a later call without
                ' a new value exits at the guard instead of reloading this row.
                Codigo_Pesquisado = 0
                Ie = String.Empty
                '-----------------------------------------------------------------------------------------------------------------
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                '-----------------------------------------------------------------------------------------------------------------
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If
                '-----------------------------------------------------------------------------------------------------------------
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If
                '-----------------------------------------------------------------------------------------------------------------
                If IsNumeric(.Fields("CD_STATUS").Value) Then
                    txt_Status.Text = .Fields("CD_STATUS").Value
                End If
                '-----------------------------------------------------------------------------------------------------------------
                If (IsDate(.Fields("DT_CADASTRO").Value)) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                '-----------------------------------------------------------------------------------------------------------------
                If (IsDate(.Fields("DT_ATUALIZACAO").Value)) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                '-----------------------------------------------------------------------------------------------------------------
                cmb_Avanca_Status.SelectedIndex = Convert.ToInt32(.Fields("X_AVANCA_STATUS").Value)
                '-----------------------------------------------------------------------------------------------------------------
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                '-----------------------------------------------------------------------------------------------------------------
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                '-----------------------------------------------------------------------------------------------------------------
                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value
                '-----------------------------------------------------------------------------------------------------------------
            End With
            '-----------------------------------------------------------------------------------------------------------------
            Call Carrega_Dados_Cabecalho()
            '-----------------------------------------------------------------------------------------------------------------
            Call Controla_Botoes(4)
            ' Controla_Botoes(4) runs after every field, header included, has been filled, so the
            ' snapshot it takes reflects the loaded record.
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new entry. Comando 0 comes from Load and the New key and obeys btn_Novo, offering
    ''' to save pending work. Comando 2 comes from Excluir, skips those checks and closes
    ''' TbFluxograma. Both end in Type_Cast and Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            '--------------------------------------------------------------
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            If Comando = 0 Then
                '-----------------------------------------------------------------------------------------------------------------
                ' INICIO
                '-----------------------------------------------------------------------------------------------------------------
                If btn_Novo.Enabled = False Then Exit Sub
                '-----------------------------------------------------------------------------------------------------------------
                ' Verifica se existe  rotinas de altearação pendentes !!!
                '-----------------------------------------------------------------------------------------------------------------
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
                '-----------------------------------------------------------------------------------------------------------------
            End If
            '-----------------------------------------------------------------------------------------------------------------
            If Comando = 2 Then
                '-----------------------------------------------------------------------------------------------------------------
                If TbFluxograma.State = 1 Then TbFluxograma.Close()
                '-----------------------------------------------------------------------------------------------------------------
            End If
            '-----------------------------------------------------------------------------------------------------------------
            ' Variáveis Globais
            '-----------------------------------------------------------------------------------------------------------------
            Call Type_Cast(Me)
            '-----------------------------------------------------------------------------------------------------------------
            ' Controla Botões
            '-----------------------------------------------------------------------------------------------------------------
            Call Controla_Botoes(1)
            '-----------------------------------------------------------------------------------------------------------------
            st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the user code and name from the open frm_Usuarios into the header.
    ''' Codigo_Usuario_Fluxo reads ed_Usuario_Fluxo, so this must run before Carrega_Grid_Itens,
    ''' Excluir or Gravar. Shown calls it in that order.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            ed_Usuario_Fluxo.Text = frm_Usuarios.lbl_Cod.Text
            lbl_Usuario_Fluxo.Text = frm_Usuarios.txt_Usuario.Text
            st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new DataSet on every call. Ordering by CD_ITEM makes the grid row
    ''' index follow the item number: after Atualiza_Item's renumbering, row i holds item i + 1,
    ''' which Linha_Atual relies on.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DsItens As New DataSet
            Dim BsItens As New BindingSource
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Dim Ie As String = "SELECT * FROM DBO.SEL_USUARIOS_FLUXOGRAMA_FATURAMENTO WHERE (CD_CODUSUARIO = " & Codigo_Usuario_Fluxo() & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            '-----------------------------------------------------------------------------------------------------------------
            Call Loading_Inicia(False)
            '-----------------------------------------------------------------------------------------------------------------
            Call Set_Data_Pesquisa(Ie, DsItens, "SEL_USUARIOS_FLUXOGRAMA_FATURAMENTO", 0)
            '-----------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            BsItens.DataSource = DsItens
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            BsItens.DataMember = DsItens.Tables("SEL_USUARIOS_FLUXOGRAMA_FATURAMENTO").TableName()
            dgv_Detalhamento.DataSource = BsItens
            ' An empty result still binds the grid and only changes the status text, so the grid
            ' shows no rows.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is left alone when Linha_Atual is 0. Any other value must be below
                ' RowCount. Example: two rows and Linha_Atual 1 deselect row 0 and select the
                ' second row.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Loading_Fim(False)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Ie = String.Empty
            '-----------------------------------------------------------------------------------------------------------------
            st_Status.Text = "Pronto."
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the flow user's items to 1, 2, 3… in their current order. A local recordset named
    ''' like the form field hides it, so the row Localizar left open is untouched.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            '-----------------------------------------------------------------------------------------------------------------
            Dim TbFluxograma As New ADODB.Recordset
            '-----------------------------------------------------------------------------------------------------------------
            Dim Ie As String
            '-----------------------------------------------------------------------------------------------------------------
            With TbFluxograma
                ' The client cursor keeps a local copy of the rows, so the UPDATEs below do not
                ' disturb the loop, and RecordCount is available.
                .ActiveConnection = ConexaoBd.CnBanco
                '-----------------------------------------------------------------------------------------------------------------
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                '-----------------------------------------------------------------------------------------------------------------
                Dim Cd_Usuario_Fluxo As Long = Codigo_Usuario_Fluxo()
                Ie = "SELECT * FROM DBO.TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO WHERE (CD_CODUSUARIO = " & Cd_Usuario_Fluxo & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFluxograma, Ie)
                Ie = String.Empty
                '------------------------------------------------------------------------------------------------
                If .RecordCount > 0 Then
                    ' Rows are visited in ascending CD_ITEM and each gets a number no larger than
                    ' its old one, so an update never hits a row still waiting its turn. Example:
                    ' items 1, 3 and 4 become 1, 2 and 3. Two rows sharing an item number would
                    ' both be changed by one UPDATE.
                    Dim Item As Integer = 1
                    .MoveFirst()
                    '-----------------------------------------------------------------------------------------------------------------
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO SET CD_ITEM = " & Item & " WHERE (CD_CODUSUARIO = " & Cd_Usuario_Fluxo & ") AND (CD_ITEM = " & Convert.ToInt64(.Fields("CD_ITEM").Value) & ")")
                        Item = Item + 1
                        .MoveNext()
                    End While
                End If
                '-----------------------------------------------------------------------------------------------------------------
                .Close()
            End With
            '-----------------------------------------------------------------------------------------------------------------
            TbFluxograma = Nothing
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment for the first three grid columns. It runs in Shown before the first
    ''' bind, so those columns must already be defined on the grid. Turning off AutoGenerateColumns
    ''' then keeps binding from adding columns for the view's other fields.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            '-----------------------------------------------------------------------------------------------------------------
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' 
            dgv_Detalhamento.AutoGenerateColumns = False
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "GRID"
#End Region

#Region "FORM"
    ''' <summary>
    ''' Releases both form-level recordsets. State 1 is checked because closing an already closed
    ''' ADO recordset raises an error. Libera_Form then receives the form.
    ''' </summary>
    Private Sub frm_Usuarios_Fluxograma_Faturamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Libera_Form(Me)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the configurable shortcut keys in Variaveis, which is also the path
    ''' the toolbar buttons use. Comparing e.Shift with 0 means each action only fires when Shift is
    ''' not held. Leaving e.Handled False lets the key continue to the focused control.
    ''' </summary>
    Private Sub frm_Usuarios_Fluxograma_Faturamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved to txt_Status before the action, so the field being left
                ' validates first. Controla_Botoes only moves focus there if the field ends up
                ' enabled.
                If txt_Status.Enabled Then txt_Status.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Status.Enabled Then txt_Status.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", "SEL_USUARIOS_FLUXOGRAMA_FATURAMENTO")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab handles every key typed on the form.
    ''' </summary>
    Private Sub frm_Usuarios_Fluxograma_Faturamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from another screen with a pending item ("CHAMOU_CADASTRO" and Codigo_Pesquisado
    ''' above 0), the record is loaded directly. That path exits before the header alignment, grid
    ''' load and maximizing below.
    ''' </summary>
    Private Sub frm_Usuarios_Fluxograma_Faturamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            '-----------------------------------------------------------------------------------------------------------------
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            WindowState = FormWindowState.Maximized
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: TbPermissoes is filled before Novo(0), because Controla_Botoes reads its
    ''' flags, and TbFluxograma gets its connection and client cursor before any Open uses
    ''' Type.Missing as the connection.
    ''' </summary>
    Private Sub frm_Usuarios_Fluxograma_Faturamento_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Dicas_BarraMenu(Me, bar_Menu)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Carrega_Imagens()
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Carrega_Configuracoes_Formulario(Me)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Cria_TxtFoco(Me)
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            With TbFluxograma
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Call Novo(0)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save when the user has X_Alterar and btn_Editar is disabled, meaning new or edit
    ''' mode. Cancel keeps the form open; Yes runs Gravar; No clears the error marks. Without
    ''' X_Alterar, the form closes with no prompt.
    ''' </summary>
    Private Sub frm_Usuarios_Fluxograma_Faturamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    '-----------------------------------------------------------------------------------------------------------------
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If
                '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CAMPO STATUS"
    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        Call ComFocus(Me, txt_Status, "Código do Status.", 0)
    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        Call SemFocus(Me, txt_Status, 1)
    End Sub

    ''' <summary>
    ''' The configured search key on the status field opens the status search, the same as clicking
    ''' btn_Status.
    ''' </summary>
    Private Sub txt_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Status_Click(sender, e)
            End If
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code, so what
        ' reaches the field depends on that mapping.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Checks the status code and shows its description. An empty field is marked required but
    ''' focus may still leave. Text equal to Variaveis.txt_DescCampo is skipped. A numeric code is
    ''' looked up in TBL_STATUS_GLOBAL. Any other text is marked required and clears the
    ''' description.
    ''' </summary>
    Private Sub txt_Status_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status.Validating
        Try
            '-----------------------------------------------------------------------------------------------------------------
            If txt_Status.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Status.Text = ""
                Exit Sub
            End If
            '-----------------------------------------------------------------------------------------------------------------
            If txt_Status.Text = Variaveis.txt_DescCampo Then Exit Sub
            '-----------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_Status.Text) Then
                '-----------------------------------------------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                '-----------------------------------------------------------------------------------------------------------------
                Dim TbStatus As New ADODB.Recordset
                '-----------------------------------------------------------------------------------------------------------------
                Dim Ie As String
                '-----------------------------------------------------------------------------------------------------------------
                With TbStatus
                    '-----------------------------------------------------------------------------------------------------------------
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' The client cursor gives an accurate RecordCount for the "not found" test
                    ' below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    '------------------------------------------------------------------------------------------------
                    Ie = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " & txt_Status.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbStatus, Ie)
                    '------------------------------------------------------------------------------------------------
                    Ie = String.Empty
                    '------------------------------------------------------------------------------------------------
                    If .RecordCount = 0 Then
                        ' An unknown code keeps the error mark and cancels validation, so focus
                        ' stays in the field until the code is fixed or cleared.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        ' An empty message clears the error mark, which lets Gravar and
                        ' FormClosing pass their ErrorProvider check.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    '------------------------------------------------------------------------------------------------
                    .Close()
                End With
                '------------------------------------------------------------------------------------------------
                TbStatus = Nothing
                '------------------------------------------------------------------------------------------------
            Else
                ' Text that is neither empty nor numeric clears the description and gets the
                ' required mark, without cancelling validation.
                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Código do Status é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "MENUBAR"
    ''' <summary>
    ''' Records this form's name in Variaveis.frm_Nome before opening the status search form, which
    ''' tells that form which screen opened it. The status field's search key also reaches this
    ''' routine.
    ''' </summary>
    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqStatus_Global, "frm_Status_Global", False, False)
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button here sends its configured key with SendKeys instead of calling the
    ''' routine, so the action runs through the form's KeyDown handler with the same guards as the
    ''' keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Editar) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Salvar) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the double-clicked row. Its CD_ITEM goes into the shared Codigo_Pesquisado for
    ''' Localizar, and its index goes into Linha_Atual so later grid reloads reselect it. An empty
    ''' grid is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            '-----------------------------------------------------------------------------------------------------------------
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            '-----------------------------------------------------------------------------------------------------------------
            Call Localizar()
            '-----------------------------------------------------------------------------------------------------------------
        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history is only available for a saved record (numeric lbl_ID). frm_Nome is set to
    ''' this form's name before opening the log search form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub


End Class
