' Maintains the event-type links of the user currently open in frm_Usuarios. Each link is a row of
' TBL_USUARIOS_TIPO_EVENTOS, keyed by the user code CD_CODUSUARIO and a per-user sequence CD_ITEM,
' and is read back through the SEL_USUARIOS_TIPO_EVENTOS view. Toolbar clicks send the configured
' function keys, and the form KeyDown handler routes them to Novo, Gravar, Relatorio, Alterar,
' Excluir, Cancelar and the rest. Controla_Botoes switches the screen between new (1), edit (3)
' and view (4) modes, and a disabled btn_Editar marks an unsaved record. Localizar and Gravar
' share the open TbFluxograma recordset, and TbPermissoes must be loaded before any mode change.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection
Public Class frm_Usuarios_Tipo_Eventos
    ''' <summary>
    ''' Recordset for the current record. Localizar opens it on the view row for the chosen user and
    ''' item. Gravar then updates that same open row, or opens an empty result on the base table to
    ''' add a row when none is loaded. Novo(2), Localizar and FormClosed close it.
    ''' </summary>
    Private TbFluxograma As New Recordset
    ''' <summary>
    ''' Holds the user's permission row, with the flags X_INCLUIR, X_ALTERAR and X_EXCLUIR, filled
    ''' on Load. Controla_Botoes, Relatorio, the Enter key handler and FormClosing read its fields
    ''' directly, so it must be open on a row before any of them run.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item. Excluir lowers it by one, and
    ''' Carrega_Grid_Itens reselects that row only when the value is above 0.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Snapshot of the screen values taken in view mode, compared with the previous one to record
    ''' change history.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot. A one-element array means there is no earlier record to compare against,
    ''' so no history is written.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens this form's permission row for the logged user into TbPermissoes, using a client
    ''' cursor. If insert, delete and change are all denied, it appends a read-only tag to the
    ''' caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL_2 As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_2)
            SQL_2 = String.Empty
            ' The caption is tagged only when all three flags are False; a single granted flag
            ' leaves it unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed position. A bad
    ''' index raises an error, which Trata_Erros reports, and the icons after it are skipped.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Carrega as imagem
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central mode switch. Comando 1 starts a new entry, 3 edits the loaded record, 4 shows a
    ''' loaded or saved record read-only, and 2 changes nothing. A user with none of the three
    ''' permissions always gets locked fields and disabled edit buttons, whatever the Comando.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo is called with 2 for the locked state and with 1 for the editable
                ' state throughout this method.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled in new mode because on a record without an ID it
                            ' asks to cancel the entry rather than delete anything.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots are reset so the next record loaded is not compared with
                        ' the one that was on screen before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Carrega_Dados_Cabecalho()
                        If txt_Tipo_Evento.Enabled = True Then txt_Tipo_Evento.Focus()
                        ' The new item number comes from Busca_MaxItem over this user's rows. The
                        ' user code is read from frm_Usuarios, so that form must still be open.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_USUARIOS_TIPO_EVENTOS", "CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text)
                        frm_Principal.ErrorProvider.Clear()
                    Case 2 'Salvou Registro
                    ' Without X_ALTERAR nothing changes here, so the screen stays in view mode.
                    Case 3 'Editar Registro
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Carrega_Dados_Cabecalho()
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' View mode, reached after Localizar loads a record, including the reload that
                    ' follows every save.
                    Case 4 'Pesquisar
                        Habilita_Campo(2, Me)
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
                        Carrega_Dados_Cabecalho()
                        'Historico de Alteração
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_USUARIOS_TIPO_EVENTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record is saved before opening the print settings. An unsaved new record is
    ''' saved first, and the report is abandoned if it still has no ID, which happens when
    ''' validation stopped the save. A record being edited (btn_Editar disabled, with change
    ''' permission) asks before saving.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only works while btn_Editar is enabled, so the key cannot re-enter edit mode on a record
    ''' already being edited.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Tipo_Evento.Enabled = True Then txt_Tipo_Evento.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is reloaded from the database by its item number, which discards unsaved
    ''' edits. An unsaved entry is cleared and a fresh new entry is started instead.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Codigo_Pesquisado is the shared key that Localizar reads and then resets to 0.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Guarded by btn_Excluir. A saved record is deleted by user code and item after confirmation
    ''' (default answer No), and then the user's items are renumbered. On an unsaved entry it only
    ''' asks to abandon it.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " & lbl_Tipo_Evento.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                ' The delete filter uses the user code and CD_ITEM, not CD_ID. Renumbering keeps
                ' the item numbers unique per user, so the filter matches one row.
                Deleta_Dados("TBL_USUARIOS_TIPO_EVENTOS", "(CD_CODUSUARIO = " & Val(ed_Usuario_Fluxo.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' The selection moves up one row, because the rows after the deleted one shift up
                ' after renumbering. Example: deleting the item on row 2 leaves the selection on
                ' row 1. At 0 or below, the grid keeps its default selection.
                Linha_Atual -= 1
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' The grid is reloaded with the renumbered items. Novo(2) closes the recordset still
            ' positioned on the deleted row and starts a new entry without asking to save.
            Carrega_Grid_Itens()
            Novo(2)
            If txt_Tipo_Evento.Enabled = True Then txt_Tipo_Evento.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the screen. It inserts when lbl_ID is not numeric and updates the loaded
    ''' row otherwise, then reloads the record and the grid. It does nothing while btn_Salvar is
    ''' disabled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued Tab is processed by the DoEvents call below, so the focused field loses
            ' focus and its Validating handler can set or clear its error before the checks run.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' A missing or non-numeric type is only flagged here. The Verifica_ErrorProvider check
            ' further down is what stops the save.
            If IsNumeric(txt_Tipo_Evento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Código do do Tipo de Evento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsNumeric(txt_Tipo_Evento.Text) = True Then
                ' For a new record, any existing row of this user with the same type blocks the
                ' save. The check runs against the database.
                If IsNumeric(lbl_ID.Text) = False Then
                    If Busca_Count("TBL_USUARIOS_TIPO_EVENTOS", "CD_CODUSUARIO = " & Val(ed_Usuario_Fluxo.Text) & " AND CD_TIPO = " & txt_Tipo_Evento.Text) > 0 Then
                        MsgBox("O Tipo de Evento Solicitado já esta vinculado para o Usuário Atual.", vbCritical, My.Application.Info.Title)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Código do Tipo de Evento já esta vinculado para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        txt_Tipo_Evento.Focus()
                        Exit Sub
                    End If
                Else
                    ' For an existing record the loaded grid is scanned instead. Only another item
                    ' with the same type counts. Example: editing item 2 and choosing type 5 is
                    ' blocked when item 1 already has type 5, but keeping item 2's own type 5
                    ' passes.
                    Dim Idx As Integer
                    Dim X_Achei_Item As Boolean = False
                    For Idx = 0 To dgv_Detalhamento.RowCount - 1 Step +1
                        If dgv_Detalhamento.Rows(Idx).Cells("CD_TIPO").Value = txt_Tipo_Evento.Text Then
                            If dgv_Detalhamento.Rows(Idx).Cells("CD_ITEM").Value <> ed_Item.Text Then
                                X_Achei_Item = True
                            End If
                        End If
                    Next
                    If X_Achei_Item = True Then
                        MsgBox("O Tipo de Evento Solicitado já esta vinculado para o Usuário Atual.", vbInformation, My.Application.Info.Title)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Código do Tipo de Evento já esta vinculado para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        txt_Tipo_Evento.Focus()
                        Exit Sub
                    End If
                End If
            End If
            ' Any error left on the form's controls, including ones set by Validating handlers,
            ' stops the save and moves focus to the first field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim SQL As String
            With TbFluxograma
                ' A new entry is not added to the view row a load left open.
                If Not IsNumeric(lbl_ID.Text) Then Fechar_Recordset(TbFluxograma)
                ' A closed recordset is opened on a filter with CD_CODUSUARIO = 0, only to obtain
                ' an updatable structure of the base table for AddNew. When editing, the recordset
                ' is still open on the view row from Localizar and is updated in place.
                If .State = 0 Then 'fechado
                    SQL = "SELECT * FROM DBO.TBL_USUARIOS_TIPO_EVENTOS WHERE (CD_CODUSUARIO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If
                If IsNumeric(lbl_ID.Text) = False Then
                    ' The creator and creation date are set only on insert, so updates keep the
                    ' original values.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If
                ' These fields are written on both insert and update. The last-change user and
                ' time are always refreshed, with the time taken from the server.
                .Fields("CD_CODUSUARIO").Value = ed_Usuario_Fluxo.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_TIPO").Value = txt_Tipo_Evento.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert, the new identity goes into lbl_ID. Both branches then reload by
            ' item number, so the view's joined descriptions appear and Controla_Botoes(4) records
            ' history and returns to view mode.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_USUARIOS_TIPO_EVENTOS")
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If
            Carrega_Grid_Itens()
            ' When X_Novo_Registro_Item is set, the Novo key is sent so that a new entry starts
            ' right after each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, pending changes are cancelled on an open recordset that has a current
            ' row, so the next save does not carry a half-edited row.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item in Codigo_Pesquisado for the user coded in frm_Usuarios. A zero key does
    ''' nothing, which also makes repeated calls after the reset harmless.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado <> 0 Then
                ' Type_Cast runs on the form before the fields are filled, the same call Novo
                ' makes before a blank entry.
                Type_Cast(Me)
                frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
                Application.DoEvents()
                Loading_Inicia(False)
                Dim SQL As String
                With TbFluxograma
                    ' Any previous row is closed so the recordset reopens on the requested item
                    ' with an updatable lock for a later Gravar.
                    If .State = 1 Then .Close()
                    SQL = "SELECT * FROM DBO.SEL_USUARIOS_TIPO_EVENTOS WHERE (CD_CODUSUARIO = " & frm_Usuarios.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ' The shared key is cleared at once, so a later Shown or Cancelar does not
                    ' reload the item by accident.
                    Codigo_Pesquisado = 0
                    SQL = String.Empty
                    ' When no row matches, the screen goes to view mode without data.
                    If .RecordCount <= 0 Then
                        Controla_Botoes(4)
                        Loading_Fim(False)
                        Exit Sub
                    End If
                    ' Each value is copied only when it is a valid number or date, so a null
                    ' column leaves the control as Type_Cast left it.
                    If IsNumeric(.Fields("CD_ID").Value) = True Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If
                    If IsNumeric(.Fields("CD_TIPO").Value) = True Then
                        txt_Tipo_Evento.Text = .Fields("CD_TIPO").Value
                    End If
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()
                    ' The joined login and description columns may be null and are copied only
                    ' when present.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If IsDBNull(.Fields("DS_TIPO_EVENTOS").Value) = False Then lbl_Tipo_Evento.Text = .Fields("DS_TIPO_EVENTOS").Value
                End With
                ' The header is refreshed before Controla_Botoes(4), so the history snapshot
                ' includes the user code and name.
                Carrega_Dados_Cabecalho()
                Controla_Botoes(4)
                Loading_Fim(False)
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo enabled and offers to save a record still in
    ''' edit mode. Comando 2, sent after a delete, closes the recordset so Gravar opens a fresh
    ''' empty one. Any Comando then clears the screen and enters new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            ' Only Comando 2 closes the recordset here. A new entry created with Comando 0 gets
            ' its recordset closed by Gravar itself before AddNew.
            If Comando = 2 Then
                If TbFluxograma.State = 1 Then
                    TbFluxograma.Close()
                End If
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the user code and name from frm_Usuarios. Every query and save on this form filters
    ''' by that code, so it is the link between the two screens.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Usuario_Fluxo.Text = frm_Usuarios.lbl_Cod.Text
            lbl_Usuario_Fluxo.Text = frm_Usuarios.txt_Usuario.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads all items of the current user, ordered by CD_ITEM, into a DataSet under the view's
    ''' name. It binds them to the grid through a BindingSource and then reselects the remembered
    ''' row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DsDados As New DataSet
            Dim BsDados As New BindingSource
            Dim SQL_CMD_2, DS_FILTRO As String
            SQL_CMD_2 = "SELECT * FROM DBO.SEL_USUARIOS_TIPO_EVENTOS WHERE (CD_CODUSUARIO = " & Val(ed_Usuario_Fluxo.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(SQL_CMD_2, DsDados, "SEL_USUARIOS_TIPO_EVENTOS", 0)

            BsDados.DataSource = DsDados
            ' DataMember must match the table name given to Set_Data_Pesquisa, or the table lookup
            ' fails.
            BsDados.DataMember = DsDados.Tables("SEL_USUARIOS_TIPO_EVENTOS").TableName
            dgv_Detalhamento.DataSource = BsDados

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Selection is moved only for rows after the first. First the default selection on
                ' row 0 is cleared, then the remembered row is selected.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Loading_Fim(False)
            DS_FILTRO = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the user's items to 1..n in their current order, one UPDATE per row. Example:
    ''' after deleting item 2 from 1,2,3,4, the rows become 1,2,3, with old 3 becoming 2 and old 4
    ''' becoming 3. Each new number is at most the old one and above every number already assigned,
    ''' so no two rows end with the same item.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbGeral As New Recordset
            Dim SQL_3 As String
            With TbGeral
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            SQL_3 = "SELECT * FROM DBO.TBL_USUARIOS_TIPO_EVENTOS WHERE (CD_CODUSUARIO = " & Val(ed_Usuario_Fluxo.Text) & ") ORDER BY CD_ITEM"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral, SQL_3)
            SQL_3 = String.Empty
            ' The loop walks the client-side copy read before any UPDATE. That copy still holds
            ' the old item numbers used in each WHERE clause.
            If TbGeral.RecordCount > 0 Then
                Dim X_Item As Integer = 1
                TbGeral.MoveFirst()
                While TbGeral.EOF <> True
                    CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_TIPO_EVENTOS SET CD_ITEM = " & X_Item & " WHERE (CD_CODUSUARIO = " & Val(ed_Usuario_Fluxo.Text) & ") AND (CD_ITEM = " & TbGeral.Fields("CD_ITEM").Value & ")")
                    X_Item += 1
                    TbGeral.MoveNext()
                End While
            End If
            TbGeral.Close()
            TbGeral = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Aligns the first three grid columns, which must already exist in the designer. Turning off
    ''' AutoGenerateColumns before the first bind keeps the grid to those designed columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both recordsets if they are open (State 1) and releases them before the form is freed
    ''' by Libera_Form.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_FormClosed(sender As Object,
                                                         e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each configured key pressed without Shift runs one action and stops, so only the first match
    ''' applies. The toolbar buttons reach these same branches by sending the same keys.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_KeyDown(sender As Object,
                                                      e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Shift = 0 means Shift is not held. Focus goes to the type field before Novo, so a
            ' Validating check on another field runs first.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Tipo_Evento.Enabled = True Then txt_Tipo_Evento.Focus()
                Novo(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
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
            ' Focus moves to the type field before cancelling, as for Novo.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Tipo_Evento.Enabled = True Then txt_Tipo_Evento.Focus()
                Cancelar()
                Exit Sub
            End If
            ' Shows table information for both the base table and the view used by this form.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_USUARIOS_TIPO_EVENTOS", "SEL_USUARIOS_TIPO_EVENTOS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab handles Enter for every control through the form-level KeyPress.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_KeyPress(sender As Object,
                                                       e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this one with a positive Codigo_Pesquisado, only that item is
    ''' loaded. The method then returns early and skips header alignment, grid load and maximizing.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_Shown(sender As Object,
                                                    e As EventArgs) Handles MyBase.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must load before Novo(0), because Controla_Botoes reads TbPermissoes. The
    ''' connection and client cursor are set once here, and the later Open calls in Localizar and
    ''' Gravar reuse them.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_Load(sender As Object,
                                                   e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            'Preparando Recordset
            With TbFluxograma
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with change permission are asked. A disabled btn_Editar marks an unsaved record:
    ''' Yes saves it, No clears the errors (and disposes the form when the MDI parent is closing),
    ''' and Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Usuarios_Status_Situacoes_FormClosing(sender As Object,
                                                          e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr &
                                       "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3,
                                       My.Application.Info.Title)
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After Yes or No, closing is still blocked if any field error remains, for
                ' example when the save failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured key, named by Busca_Descricao_Tecla. Clicks and
    ''' shortcuts therefore run the same KeyDown branch and its guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object,
                               e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object,
                                 e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object,
                                  e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object,
                                   e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object,
                                 e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object,
                                   e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This form's KeyDown has no branch for Cd_Ajuda, so any action for this key happens outside
    ''' the handlers of this form.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object,
                                e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object,
                                     e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object,
                               e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Change history is available only for a saved record. frm_Nome tells the history window which
    ''' form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object,
                                               e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    ''' <summary>
    ''' Shows the field's hint while focused; SemFocus below undoes it on leaving.
    ''' </summary>
    Private Sub txt_Tipo_Evento_GotFocus(sender As Object,
                                         e As EventArgs) Handles txt_Tipo_Evento.GotFocus
        ComFocus(Me, txt_Tipo_Evento, "Código do Tipo de Evento.", 1)
    End Sub
    Private Sub txt_Tipo_Evento_LostFocus(sender As Object,
                                          e As EventArgs) Handles txt_Tipo_Evento.LostFocus
        SemFocus(Me, txt_Tipo_Evento, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by whatever Numeros returns for its character code.
    ''' </summary>
    Private Sub txt_Tipo_Evento_KeyPress(sender As Object,
                                         e As KeyPressEventArgs) Handles txt_Tipo_Evento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Control combinations are ignored. The lookup key opens the type search, and Enter is
    ''' suppressed and saves, following the same rules as Relatorio: a new record is saved directly,
    ''' and a record being edited asks first (default No).
    ''' </summary>
    Private Sub txt_Tipo_Evento_KeyDown(sender As Object,
                                        e As KeyEventArgs) Handles txt_Tipo_Evento.KeyDown
        Try
            If e.Modifiers = Keys.Control Then Exit Sub
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Evento_Click(sender, e)
            End If
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If IsNumeric(lbl_ID.Text) = False Then
                    Gravar(0)
                    If IsNumeric(lbl_ID.Text) = False Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                       btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbDefaultButton2 + vbYesNo _
                                 , My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the type description from TBL_TIPO_EVENTOS. An unknown code sets an error and cancels,
    ''' keeping focus in the field. A known code clears the error. A non-numeric value clears the
    ''' description and error, and Gravar reports it as required.
    ''' </summary>
    Private Sub txt_Tipo_Evento_Validating(sender As Object,
                                           e As CancelEventArgs) Handles txt_Tipo_Evento.Validating
        Try
            ' The placeholder text from txt_DescCampo is not validated.
            If txt_Tipo_Evento.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tipo_Evento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()
                Dim TbEmpresa2 = New Recordset
                Dim SQL_4 As String
                With TbEmpresa2
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                SQL_4 = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresa2, SQL_4)
                SQL_4 = String.Empty
                If TbEmpresa2.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo_Evento.Text = TbEmpresa2.Fields("DS_TIPO_EVENTOS").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbEmpresa2.Close()
                TbEmpresa2 = Nothing
            Else
                lbl_Tipo_Evento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the standard search form for event types. This form's name is passed so the search
    ''' knows where to return the chosen code.
    ''' </summary>
    Private Sub btn_Tipo_Evento_Click(sender As Object,
                                      e As EventArgs) Handles btn_Tipo_Evento.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios_Tipo_Eventos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item in the current row and remembers its index, so that Carrega_Grid_Itens can
    ''' reselect it after a reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object,
                                             e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub
End Class
