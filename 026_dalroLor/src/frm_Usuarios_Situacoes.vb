' Maintains the list of status codes linked to one user, who is chosen in frm_Usuarios, as
' numbered items shown in a grid with a single-record editor beside it. Load reads the permission
' row into TbPermissoes, points TbFluxograma at the shared connection and starts a new entry.
' Shown then either opens a pending record or fills the header and grid. Each toolbar button sends
' its configured key, and KeyDown routes that key to Novo, Gravar, Relatorio, Alterar, Excluir or
' Cancelar. Those actions share TbFluxograma as the current row and treat a numeric lbl_ID as the
' mark of a saved record. Controla_Botoes sets the buttons from the permission flags and, after
' each load or save, logs screen changes against the previous snapshot.
Imports ADODB
Public Class frm_Usuarios_Situacoes

    ''' <summary>
    ''' Shared current-row recordset. Localizar opens it on SEL_USUARIOS_SITUACOES for one user and
    ''' item, and Gravar writes through whatever row is left open. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbFluxograma As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' are read on every button decision, so it must be open on a row before any of those reads.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item. Carrega_Grid_Itens reselects it, and Excluir
    ''' steps it back by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela. An array of length 1 means no snapshot has
    ''' been taken yet, which is the state Controla_Botoes(1) resets to.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String


    ''' <summary>
    ''' Opens the permission row for this form's name and the current user, then adds " - SOMENTE
    ''' LEITURA" to the caption when include, delete and alter are all False. If no row matches,
    ''' reading the fields raises an error, which goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            Me.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim ConsultaSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                            "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, ConsultaSQL)
                ConsultaSQL = String.Empty

                If TbPermissoes.Fields!X_INCLUIR.Value = False _
                And TbPermissoes.Fields!X_EXCLUIR.Value = False _
                And TbPermissoes.Fields!X_ALTERAR.Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes each toolbar icon by its position in the main form's shared image list, so reordering
    ''' that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets buttons and field state for a mode: 1 is new entry, 3 is edit, and 4 is browse after a
    ''' load, save or cancel. Any other value only resets the status text. A user with no include,
    ''' alter or delete right is always put into the read-only branch, whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields!X_INCLUIR.Value = False _
            And TbPermissoes.Fields!X_EXCLUIR.Value = False _
            And TbPermissoes.Fields!X_ALTERAR.Value = False Then

                ' Habilita_Campo is called with 1 on the paths where the user may write and with 2
                ' on the read-only paths.
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    ' New entry opens the fields only when include is allowed; otherwise the form
                    ' stays locked but still prepares a fresh item.
                    Case 1 'Enter Botao Novo

                        If TbPermissoes.Fields!X_INCLUIR.Value = True Then

                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Dropping both snapshots to length 1 makes the next mode-4 pass record a
                        ' baseline without logging. The first save of a new record is therefore
                        ' not written as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        If Me.txt_Status_Situacao.Enabled = True Then Me.txt_Status_Situacao.Focus()

                        ' The new row's item number comes from Busca_MaxItem over CD_ITEM, limited
                        ' to this user's rows. Non-numeric user text becomes 0 through
                        ' CLng(Val()).
                        Me.ed_Item.Text = Busca_MaxItem("CD_ITEM",
                                                        "TBL_USUARIOS_SITUACOES",
                                                        "CD_CODUSUARIO = " & CLng(Val(frm_Usuarios.lbl_Cod.Text)))

                        frm_Principal.ErrorProvider.Clear()
                    ' Edit changes buttons only when alter is allowed. Without that right the
                    ' buttons stay as they were, and Novo is never touched here.
                    Case 3 'editar

                        If TbPermissoes.Fields!X_ALTERAR.Value = True Then

                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields!X_EXCLUIR.Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    ' Browse mode locks the fields, re-enables New and Edit from the permissions,
                    ' and turns Save, Delete and Cancel off.
                    Case 4 'Enter Botao Salvar / Cancelar / Novo Foco

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields!X_INCLUIR.Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields!X_ALTERAR.Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after Localizar has filled the controls, so it
                        ' reflects the stored row.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A length above 1 means a snapshot from an earlier browse pass exists.
                        ' The differences between the two are then logged against the record ID in
                        ' lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me,
                                               "TBL_USUARIOS_SITUACOES",
                                               Me.lbl_ID.Text,
                                               Vetor_Dados_Atual,
                                               Vetor_Dados_Anterior)

                        End If
                        ' The current snapshot becomes the baseline for the next comparison, for
                        ' example when an edit of this same record is saved.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            Me.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved new record is saved first, and the report is abandoned if lbl_ID is still not
    ''' numeric, as happens when Gravar refuses. A saved record still being edited (Edit disabled)
    ''' prompts for a save, but only for users with alter rights.
    ''' </summary>
    Private Sub Relatorio() 'Chama o Relatório
        Try

            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields!X_ALTERAR.Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula filters on the header user. For example, ed_Usuario_Fluxo "12"
            ' gives "{SEL_USUARIOS_STATUS_SITUACOES.CD_CODUSUARIO} = 12", and empty text gives 0.
            Ds_Formula_Relatorio = "{SEL_USUARIOS_STATUS_SITUACOES.CD_CODUSUARIO} = " & CLng(Val(Me.ed_Usuario_Fluxo.Text))
            Call Centra_Relatorio("rel_Usuarios_Status_Situacoes.lay", "DADOS DOS STATUS DE SITUAÇÕES.", "Relatório de Status de Situações")

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Alterar() 'Alterra
        Try

            ' The Edit key only acts while the Edit button itself is enabled, so keyboard and
            ' toolbar follow the same rule.
            If Me.btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If Me.txt_Status_Situacao.Enabled = True Then Me.txt_Status_Situacao.Focus()
            Me.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' For a saved record, discards screen edits by reloading it from the database by item number.
    ''' For an unsaved one, it clears the screen and restarts new-entry mode with a fresh item
    ''' number.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(Me.lbl_ID.Text) Then

                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is confirmed (default answer No), deleted by user and item number, and then
    ''' the remaining items are renumbered. An unsaved one only asks whether to abandon it. Both
    ''' paths then reload the grid and start a new entry.
    ''' </summary>
    Private Sub Excluir()
        Try

            If Me.btn_Excluir.Enabled = False Then Exit Sub
            Me.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & Me.lbl_Status_Situacao.Text & "?",
                          vbQuestion + vbYesNo + vbDefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)

                ' The row is identified by user plus CD_ITEM, not by CD_ID, which is why item
                ' numbers must stay unique per user.
                Call Deleta_Dados("TBL_USUARIOS_SITUACOES", "(CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") AND (CD_ITEM = " & CLng(Val(Me.ed_Item.Text)) & ")")
                ' Moving the remembered row up by one makes the grid reselect the row above the
                ' deleted one; for example, deleting index 2 selects index 1.
                Linha_Atual -= 1
                ' Renumbering runs before the grid reload, so the grid already shows the closed-up
                ' numbers.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?",
                          vbQuestion + vbYesNo + vbDefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Grid_Itens()
            ' Comando 2 closes TbFluxograma, so the next Gravar opens a fresh recordset for
            ' AddNew.
            Call Novo(2)
            If Me.txt_Status_Situacao.Enabled = True Then Me.txt_Status_Situacao.Focus()

            Me.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The Comando argument is not read. Validation must pass in full (status present, not already
    ''' linked to this user, and no error still showing) before anything is written. After the
    ''' write, Localizar reloads the row, which resets the buttons to browse and logs any changes.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Me.btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is processed during the DoEvents below. Focus therefore leaves the
            ' current field and its Validating handler runs before these checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A missing status only sets the error icon without exiting. The ErrorProvider check
            ' further down is what stops the save.
            If Not IsNumeric(txt_Status_Situacao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Status_Situacao,
                                  "Código do Status é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' The duplicate check leaves out the item being saved, by its item number.
            If IsNumeric(txt_Status_Situacao.Text) Then
                ' For example, user 5 saving status 7 on item 3 counts only the other items of
                ' user 5 that hold status 7. Re-saving item 3 unchanged therefore passes.
                If Busca_Count("TBL_USUARIOS_SITUACOES",
                               "CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) &
                               " AND CD_STATUS = " & CLng(Val(Me.txt_Status_Situacao.Text)) &
                               " AND CD_ITEM <> " & CLng(Val(Me.ed_Item.Text))) > 0 Then

                    MsgBox("O Status Solicitado já esta vinculado para o Usuário Atual.", vbCritical, My.Application.Info.Title)
                    Call Provider_Erro(frm_Principal.ErrorProvider,
                                       txt_Status_Situacao,
                                       "Código do Status já esta vinculado para o Usuário Atual.",
                                       ErrorIconAlignment.MiddleLeft)
                    txt_Status_Situacao.Focus()
                    Exit Sub
                End If
            End If
            ' Catches errors left by this method and by the field Validating handlers, then moves
            ' focus to the first marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbFluxograma
                Dim ConsultaSQL As String
                ' Opened only when closed, that is after New or Delete. The filter on user 0 just
                ' gives a recordset to AddNew into. No connection is passed, so this depends on
                ' the ActiveConnection set in Load. A new entry is not added to the view row a
                ' load left open.
                If Not IsNumeric(Me.lbl_ID.Text) Then Fechar_Recordset(TbFluxograma)
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    ConsultaSQL = "SELECT * FROM DBO.TBL_USUARIOS_SITUACOES " & _
                                  "WHERE (CD_CODUSUARIO = 0)"
                    .Open(ConsultaSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    ConsultaSQL = String.Empty
                End If

                ' Only a new row gets CD_USUARIO, the creating user. CD_USUARIOAT and
                ' DT_ATUALIZACAO are rewritten on every save.
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    .AddNew()
                    .Fields!CD_USUARIO.Value = Variaveis.Codigo_Usuario
                End If

                .Fields!CD_CODUSUARIO.Value = Me.ed_Usuario_Fluxo.Text
                .Fields!CD_ITEM.Value = Me.ed_Item.Text
                .Fields!CD_USUARIOAT.Value = Variaveis.Codigo_Usuario
                .Fields!CD_STATUS.Value = Me.txt_Status_Situacao.Text
                ' The timestamp comes from the server through Busca_DataHora_Servidor rather than
                ' from the local clock.
                .Fields!DT_ATUALIZACAO.Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new record takes its ID from Busca_Identity right after Update. Both branches then
            ' reload by item number, so the open recordset becomes the view row again.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Me.lbl_ID.Text = Busca_Identity("TBL_USUARIOS_SITUACOES")

                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            Else

                Codigo_Pesquisado = Me.ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()
            ' When X_Novo_Registro_Item is set, the New key is sent so that a fresh entry starts
            ' straight after each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' State 1 is adStateOpen. Pending field values are discarded so that the shared
            ' recordset is not left half-edited for the next Gravar.
            If TbFluxograma.State = 1 AndAlso Not TbFluxograma.BOF AndAlso Not TbFluxograma.EOF Then TbFluxograma.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item whose number is in the shared Codigo_Pesquisado for the user in
    ''' frm_Usuarios.lbl_Cod. It fills the controls and the header, then switches to browse mode and
    ''' leaves the row open in TbFluxograma for Gravar.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' A key equal to Nothing means there is no pending search, so the screen is left
            ' untouched.
            If Codigo_Pesquisado = Nothing Then
                Exit Sub
            End If
            ' Controls are cleared before the query. A missing row, or a null column, therefore
            ' leaves them blank rather than showing stale values.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)


            With TbFluxograma
                ' ADO will not open a recordset that is already open, so it is closed first.
                If .State = 1 Then .Close()
                Dim ConsultaSQL As String = "SELECT * FROM DBO.SEL_USUARIOS_SITUACOES " &
                                            "WHERE (CD_CODUSUARIO = " & CLng(Val(frm_Usuarios.lbl_Cod.Text)) & ") AND (CD_ITEM = " & CLng(Val(Codigo_Pesquisado)) & ")"
                .Open(ConsultaSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The key is cleared once used, so a later call without a new key exits at the
                ' check above.
                Codigo_Pesquisado = 0
                ConsultaSQL = String.Empty
                ' When nothing is found, the cleared screen is left in browse mode and the loading
                ' indicator is stopped before exiting.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)

                    Exit Sub
                End If

                ' Each column is type-checked or null-checked, so a null value simply leaves its
                ' control empty.
                If IsNumeric(.Fields!CD_ID.Value) Then Me.lbl_ID.Text = .Fields!CD_ID.Value
                If IsNumeric(.Fields!CD_ITEM.Value) Then Me.ed_Item.Text = .Fields!CD_ITEM.Value
                If IsNumeric(.Fields!CD_STATUS.Value) Then Me.txt_Status_Situacao.Text = .Fields!CD_STATUS.Value
                If IsDate(.Fields!DT_CADASTRO.Value) Then Me.lbl_DtCadastro.Text = .Fields!DT_CADASTRO.Value
                If IsDate(.Fields!DT_ATUALIZACAO.Value) Then Me.lbl_DtAtualizacao.Text = .Fields!DT_ATUALIZACAO.Value

                Me.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields!DS_LOGIN.Value) Then Me.lbl_Usuario.Text = .Fields!DS_LOGIN.Value
                If Not IsDBNull(.Fields!DS_LOGINAT.Value) Then Me.lbl_UsuarioAt.Text = .Fields!DS_LOGINAT.Value
                If Not IsDBNull(.Fields!DS_STATUS.Value) Then Me.lbl_Status_Situacao.Text = .Fields!DS_STATUS.Value

            End With
            ' The header is refilled from frm_Usuarios, because Shown can reach this method
            ' without having loaded the header.
            Call Carrega_Dados_Cabecalho()

            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it needs New enabled and offers to save while a record is open
    ''' for editing (Edit disabled). Comando 2 comes from Excluir and closes the current-row
    ''' recordset. Every path then clears the screen and enters new-entry mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub

                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbFluxograma.State = 1 Then TbFluxograma.Close()

            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            Me.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the user code and name from frm_Usuarios, which must be open. ed_Usuario_Fluxo then
    ''' drives the grid, the delete, the renumbering, the duplicate check and the report.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            Me.st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Usuario_Fluxo.Text = frm_Usuarios.lbl_Cod.Text
            Me.lbl_Usuario_Fluxo.Text = frm_Usuarios.txt_Usuario.Text

            Me.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet with this user's items ordered by CD_ITEM and binds it to the grid through a
    ''' BindingSource. It then reselects the remembered row; when Linha_Atual is 0, the default
    ''' selection is left in place.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim ConsultaSQL As String
            Dim Tabela As New DataSet
            Dim BindingSource As New BindingSource
            ConsultaSQL = "SELECT * FROM DBO.SEL_USUARIOS_SITUACOES " & _
                     "WHERE (CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") " & _
                     "ORDER BY CD_ITEM"

            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(ConsultaSQL, Tabela, "SEL_USUARIOS_SITUACOES")
            BindingSource.DataSource = Tabela
            BindingSource.DataMember = Tabela.Tables("SEL_USUARIOS_SITUACOES").TableName
            Me.dgv_Detalhamento.DataSource = BindingSource

            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

            End If

            Call Loading_Fim(False)
            ConsultaSQL = String.Empty
            Me.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers this user's items as 1, 2, 3 and so on in their current CD_ITEM order. For
    ''' example, 1, 2, 4, 5 become 1, 2, 3, 4. Because rows are taken in ascending order and each
    ''' new number is no larger than the old one, no update hits an item that has not yet been
    ''' renumbered.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAux As New ADODB.Recordset

            Dim ConsultaSQL As String

            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ConsultaSQL = "SELECT * FROM DBO.TBL_USUARIOS_SITUACOES " &
                              "WHERE (CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") ORDER BY CD_ITEM"

                ' A client-side cursor keeps the rows read here, so the UPDATEs below do not
                ' change what the loop walks.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAux, ConsultaSQL)
                ConsultaSQL = String.Empty
                If .RecordCount > 0 Then
                    Dim I As Integer = 1
                    .MoveFirst()
                    While .EOF = False

                        CnBanco.Execute("UPDATE DBO.TBL_USUARIOS_SITUACOES SET CD_ITEM = " & I & " WHERE (CD_CODUSUARIO = " & CLng(Val(Me.ed_Usuario_Fluxo.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        I += 1
                        .MoveNext()
                    End While
                End If

                .Close()

            End With
            TbAux = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment for the first three columns, which must already exist, and then stops
    ''' the grid from generating columns from the bound data.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            Me.dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns.Item(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns.Item(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft


            Me.dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form, so no open cursor outlives the form.
    ''' </summary>
    Private Sub frm_Usuarios_Situacoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbFluxograma.State = 1 Then TbFluxograma.Close()
            TbFluxograma = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Maps each configured action key (the Cd_* globals) to its action, and only when Shift is not
    ''' held. Handled stays False, so the key still reaches the focused control.
    ''' </summary>
    Private Sub frm_Usuarios_Situacoes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If Me.txt_Status_Situacao.Enabled = True Then Me.txt_Status_Situacao.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If Me.txt_Status_Situacao.Enabled = True Then Me.txt_Status_Situacao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_USUARIOS_SITUACOES", "SEL_USUARIOS_SITUACOES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Usuarios_Situacoes_KeyPress(ByVal sender As System.Object, _
                                        ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Enter_Tab(Me, e)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' When another form asks for a specific record (frm_Nome "CHAMOU_CADASTRO" with a positive
    ''' key), that record is opened directly. Otherwise the headers, header data and grid are
    ''' prepared and the window is maximized.
    ''' </summary>
    Private Sub frm_Usuarios_Situacoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Variaveis.Codigo_Pesquisado > 0 Then
                Call Localizar()
            Else
                Call Alinha_Header()
                Call Carrega_Dados_Cabecalho()

                Call Carrega_Grid_Itens()
                Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes, which reads
    ''' them. The connection set on TbFluxograma here is the one Gravar relies on when it opens
    ''' without a connection argument.
    ''' </summary>
    Private Sub frm_Usuarios_Situacoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbFluxograma
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
    ''' <summary>
    ''' With alter rights and a record open for editing, the user chooses: save, discard, or stay.
    ''' Closing is then cancelled while any error icon remains, for example when the save was
    ''' refused by validation.
    ''' </summary>
    Private Sub frm_Usuarios_Situacoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields!X_Alterar.Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                        vbQuestion + vbYesNoCancel + vbDefaultButton3,
                                        My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            Exit Select

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the discarded form is disposed
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                            Exit Select
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    'Botões da Tool Bar
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' Each toolbar button only replays its configured key, so mouse and keyboard both go
        ' through the KeyDown routing and its enable checks.
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the item number from the CD_ITEM cell, remembers the row index for reselection after
    ''' reloads, and opens that item.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Me.Linha_Atual = Me.dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Change history is available only for a saved record. frm_Nome tells the log form which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, , False, False)
        End If
    End Sub
    ''' <summary>
    ''' ComFocus and SemFocus are paired on focus enter and focus leave for this field, and the text
    ''' "Código do Status." is passed on entry.
    ''' </summary>
    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        Call ComFocus(Me, Me.txt_Status_Situacao, "Código do Status.")
    End Sub
    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        Call SemFocus(Me, Me.txt_Status_Situacao)
    End Sub
    Private Sub txt_Status_Situacao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        ' Each typed character is replaced by the result of Numeros for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' The configured search key opens the same status lookup as the button beside the
            ' field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Status_Situacao_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Text equal to Variaveis.txt_DescCampo is skipped. A numeric code must exist in
    ''' TBL_STATUS_ORDEM_SERVICO; if it does not, the field is marked and focus is held there by
    ''' e.Cancel. Non-numeric text clears the label and the error, leaving the required-field check
    ''' to Gravar.
    ''' </summary>
    Private Sub txt_Status_Situacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            If Me.txt_Status_Situacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()

                Dim TbAux As New ADODB.Recordset
                Dim ConsultaSQL As String
                With TbAux
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ConsultaSQL = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & CLng(Val(Me.txt_Status_Situacao.Text))

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbAux, ConsultaSQL)

                    ConsultaSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           Me.txt_Status_Situacao,
                                           "Nenhum Registro com este Código.",
                                           ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description label is what the delete confirmation in Excluir shows
                        ' to the user.
                        Me.lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider,
                                           Me.txt_Status_Situacao,
                                           "",
                                           ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbAux = Nothing
            Else
                Me.lbl_Status_Situacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider,
                             Me.txt_Status_Situacao,
                             "",
                             ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Marks this form as the caller in frm_Nome before opening the standard search form for
    ''' statuses.
    ''' </summary>
    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
