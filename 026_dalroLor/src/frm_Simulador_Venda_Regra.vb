' Edits the suggested-price rule and minimum suggested-price rule for the current company and
' branch, both stored in TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA. On Load the user's
' permissions go into TbPermissoes, TbRegraSimulador gets its connection, and Novo(0) sets a blank
' new-record state. Shown then looks up this branch's existing row and loads it through Localizar.
' Toolbar clicks send configured keys through SendKeys, and KeyDown routes those keys to Gravar,
' Alterar, Excluir and Cancelar, so mouse and keyboard follow the same path. Codigo_Pesquisado is
' the handoff into Localizar, and Controla_Botoes(4) runs after every load to lock the fields and
' log changes from the two snapshot arrays.
Imports ADODB

''' <summary>
''' Form state depends on lbl_Cod: a numeric value means a stored record is on screen, and anything
''' else means a new, unsaved entry.
''' </summary>
Public Class frm_Simulador_Venda_Regra

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum TipoData As Byte
        ''' <summary>
        ''' Only the full date-and-time command is used, for DT_CADASTRO and for DT_ATUALIZACAO in
        ''' Gravar.
        ''' </summary>
        DataHoraCompleto = 4
    End Enum
    ''' <summary>
    ''' Holds the current user's permission row for this form, filled at load by
    ''' Get_Permissao_Usuario. Controla_Botoes and FormClosing read X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR from the current row without an EOF check.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' One recordset for reading and writing the rule row. Localizar reopens it on the SEL_ view,
    ''' Gravar writes through whatever is open, and Novo(2) or FormClosed close it. It uses a client
    ''' cursor (CursorLocation 3), set once at load.
    ''' </summary>
    Private TbRegraSimulador As New Recordset

    ''' <summary>
    ''' Screen snapshot taken by Controla_Botoes(4) after every load. It is compared with
    ''' Vetor_Dados_Anterior to record the change history.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline for the next comparison. ReDim to a single element marks it as having no real
    ''' snapshot yet.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form name and the logged-in user's code, then marks the
    ''' caption as read-only when the user has none of the three rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread. The
            ' same pattern recurs throughout the form.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

                Sql = String.Empty

                ' All three flags must be False. Any single right removes the read-only marker.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Takes icons from the main form's shared image list by fixed index. An index missing from
    ''' that list throws, and every assignment after it is skipped.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field editability and toolbar state for a command: 1 for a new record, 3 for edit, 4
    ''' after a load or save. The permission check comes first, so a user with no rights ends up
    ''' read-only whatever command is passed.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Somente Leitura
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo gets 2 wherever editing is blocked and 1 wherever Salvar is
                ' enabled.
                Call Habilita_Campo(2, Me)

                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' Without insert rights the blank form stays locked, but Cancelar is still
                        ' enabled below.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True
                            ' On an unsaved record, Excluir deletes nothing. It asks whether to
                            ' abandon the entry and then calls Novo(2).
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Clearing both snapshots makes the next Controla_Botoes(4) take a fresh
                        ' baseline instead of comparing against the previous record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        ' Leftover validation marks would otherwise block Gravar through
                        ' Verifica_ErrorProvider.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Editar
                        ' Without alter rights nothing changes. Alterar only gets here when
                        ' btn_Editar was enabled, and Case 4 ties that button to X_ALTERAR.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            Me.btn_Salvar.Enabled = True

                            Me.btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True
                        End If

                    ' Reached from Localizar: after each save, after cancelling edits on a stored
                    ' record, and after the initial load from Shown.
                    Case 4 'Salvar

                        Call Habilita_Campo(2, Me)

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False

                        Me.btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Taken after Localizar has filled the fields, so it reflects the stored
                        ' row.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Length 1 marks the reset state, so only a real earlier snapshot is
                        ' compared. Example: Shown loads id 5 and Anterior has Length 1, so
                        ' nothing is logged. After an edit and save, Localizar runs again,
                        ' Anterior holds the first snapshot, and the differences for id 5 are
                        ' written.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try
            ' The guard follows the button state, so the shortcut key cannot unlock fields the
            ' toolbar has locked.
            If Me.btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For a stored record, discards edits by reloading it from the database. For an unsaved one,
    ''' resets the screen and returns to new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(Me.lbl_Cod.Text) = True Then
                ' Localizar reads Codigo_Pesquisado, so it must be set before the call.
                Codigo_Pesquisado = Me.lbl_Cod.Text

                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Excluir Regra do Simulador de venda : " & Me.lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' CD_ID comes straight from lbl_Cod, which the IsNumeric check above has confirmed
                ' is numeric.
                Call Deleta_Dados("TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA", "(CD_ID = " & Me.lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbRegraSimulador, so the next Gravar opens a new recordset instead of
            ' writing into the deleted row. The save prompt is skipped because only Comando 0
            ' asks.
            Call Novo(2)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row when lbl_Cod is not numeric. Otherwise updates the row already open in
    ''' TbRegraSimulador. Either way it then reloads the row through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' Saves from the keyboard, the toolbar, the close prompt and the Novo prompt all pass
            ' this guard, so nothing is written while the fields are locked.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is processed by the DoEvents below, so the last field's LostFocus
            ' handler runs before the error check.
            Call SendKeys.Send("{TAB}") 'TIRA O FOCO DO ULTIMO CAMPO EDITADO

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Any error still set on the shared ErrorProvider stops the save and moves focus to
            ' the field with the error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbRegraSimulador
                ' State 0 means closed, as on a new form or after Novo(2). The base table is then
                ' opened with a CD_ID = 0 filter, used only as an updatable target for AddNew.
                ' After Localizar, the recordset is open on the SEL_ view instead, and updates go
                ' through that.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA WHERE (CD_ID = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty
                End If

                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    ' The creator and creation time are set only on insert. The AT columns below
                    ' are rewritten on every save.
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(TipoData.DataHoraCompleto)
                End If

                ' Company and branch come from the session values. This is the same pair Shown
                ' uses to find the row again.
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = Codigo_Filial

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' Blank or whitespace-only text is stored as NULL. Other text is stored as typed,
                ' without trimming. Localizar fills the box only when the column is not NULL.
                If Trim(txt_Regra_Preco_Sugerido.Text) <> "" Then
                    .Fields("DS_REGRA_PRECO_SUGERIDO").Value = txt_Regra_Preco_Sugerido.Text
                Else
                    .Fields("DS_REGRA_PRECO_SUGERIDO").Value = DBNull.Value
                End If

                If Trim(txt_Regra_Preco_Sugerido_Minimo.Text) <> "" Then
                    .Fields("DS_REGRA_PRECO_MINIMO_SUGERIDO").Value = txt_Regra_Preco_Sugerido_Minimo.Text
                Else
                    .Fields("DS_REGRA_PRECO_MINIMO_SUGERIDO").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(TipoData.DataHoraCompleto)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(Me.lbl_Cod.Text) = False Then
                ' The new row's identity is fetched only after Update. This must happen before
                ' Codigo_Pesquisado is set.
                Me.lbl_Cod.Text = Busca_Identity("TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA")
            End If

            Codigo_Pesquisado = Me.lbl_Cod.Text

            ' Reloading through the SEL_ view refreshes the login names and timestamps. Through
            ' Controla_Botoes(4), it also locks the fields and logs the change.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 means open. CancelUpdate runs only when a current row exists, discarding a
            ' pending AddNew or edit so the recordset is not left mid-edit for the next save.
            If TbRegraSimulador.State = 1 AndAlso Not TbRegraSimulador.BOF AndAlso Not TbRegraSimulador.EOF Then TbRegraSimulador.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose CD_ID equals Codigo_Pesquisado into the screen. A value of 0 means there
    ''' is nothing to load.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbRegraSimulador
                ' Closed first because the recordset may still be open on the base-table query
                ' from Gravar.
                If .State = 1 Then .Close()

                Dim Sql As String = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA " & _
                        "WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Reset right after use so a later call cannot reload a stale code.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' Each value is copied only when it has the expected kind. If the query returned
                ' no row, reading Fields raises an error, and the Catch reports it.
                If IsNumeric(.Fields("CD_ID").Value) = True Then Me.lbl_Cod.Text = .Fields("CD_ID").Value
                If IsDBNull(.Fields("DS_REGRA_PRECO_SUGERIDO").Value) = False Then Me.txt_Regra_Preco_Sugerido.Text = .Fields("DS_REGRA_PRECO_SUGERIDO").Value
                If IsDBNull(.Fields("DS_REGRA_PRECO_MINIMO_SUGERIDO").Value) = False Then Me.txt_Regra_Preco_Sugerido_Minimo.Text = .Fields("DS_REGRA_PRECO_MINIMO_SUGERIDO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' DS_LOGIN and DS_LOGINAT exist only in the SEL_ view, not in the base table
                ' Gravar writes.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' txt_DescCampo takes the focused control's text after the reload. This is skipped
            ' when no control has focus.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 offers to save first, 2 closes the recordset after a deletion, and any value then
    ''' clears the screen and enters new-record mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' A disabled btn_Editar means a new entry or an edit is open, as set by
                ' Controla_Botoes cases 1 and 3.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbRegraSimulador.State = 1 Then TbRegraSimulador.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Simulador_Venda_Regra_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Only users with alter rights are prompted or checked. For everyone else, nothing
            ' here blocks closing.
            Select Case TbPermissoes.Fields("X_Alterar").Value
                Case True
                    If Me.btn_Editar.Enabled = False Then
                        ' Cancel keeps the form open. No discards, and when the MDI parent is
                        ' closing it also disposes the form directly. Yes saves.
                        Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                            Case MsgBoxResult.Cancel '####### Botao Cancela
                                e.Cancel = True

                                Exit Sub
                            Case MsgBoxResult.No '####### Botao Nao
                                frm_Principal.ErrorProvider.Clear()
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    MyBase.Dispose()
                                End If
                            Case MsgBoxResult.Yes '####### Botao Sim
                                Call Gravar(0)
                        End Select
                    End If

                    ' Runs after any answer except Cancel. If errors remain, for example after a
                    ' Yes whose Gravar stopped on validation, closing is cancelled.
                    e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Simulador_Venda_Regra_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Both recordsets are closed and released before Libera_Form.
            If TbRegraSimulador.State = 1 Then TbRegraSimulador.Close()
            TbRegraSimulador = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central command dispatcher for keys sent by the toolbar through SendKeys. e.Shift is a
    ''' Boolean, so comparing it with 0 matches only keys pressed without Shift.
    ''' </summary>
    Private Sub frm_Simulador_Venda_Regra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            Select Case True
                Case e.KeyCode = Cd_Salvar And e.Shift = 0
                    e.Handled = False
                    Call Gravar(0)
                Case e.KeyCode = Cd_Imprimir And e.Shift = 0
                    e.Handled = False
                Case e.KeyCode = Cd_Editar And e.Shift = 0
                    e.Handled = False
                    Call Alterar()
                Case e.KeyCode = Cd_Excluir And e.Shift = 0
                    e.Handled = False
                    Call Excluir()
                Case e.KeyCode = Cd_Cancelar And e.Shift = 0
                    e.Handled = False
                    ' Focus moves to the first rule box before Cancelar, so the field being edited
                    ' loses focus first.
                    If txt_Regra_Preco_Sugerido.Enabled = True Then txt_Regra_Preco_Sugerido.Focus()
                    Call Cancelar()
                Case e.KeyCode = Cd_InfoTab And e.Shift = 0
                    e.Handled = False
                    Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA", "SEL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA")
                Case e.KeyCode = Cd_Sair And e.Shift = 0
                    e.Handled = False
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Simulador_Venda_Regra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Simulador_Venda_Regra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Permissions must be loaded before Novo(0), because Controla_Botoes reads
            ' TbPermissoes. The connection below must also be set before any Open.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbRegraSimulador
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a stored record has a history. frm_Nome is set to this form's name before the log
        ' search opens.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Regra_Preco_Sugerido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Preco_Sugerido.GotFocus

        Call ComFocus(Me, txt_Regra_Preco_Sugerido, "Regra para Cálculo do Preço Sugerido.", 0)

    End Sub

    Private Sub txt_Regra_Preco_Sugerido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Preco_Sugerido.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Regra_Markup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Preco_Sugerido.LostFocus

        Call SemFocus(Me, txt_Regra_Preco_Sugerido, 1)

    End Sub

    Private Sub btn_Regra_Preco_Sugerido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Preco_Sugerido.Click

        ' Both rule buttons open frm_Regra, and the suffix on frm_Chamou tells which box is being
        ' served.
        frm_Chamou = Me.Name & "_Preco_Sugerido"

        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub txt_Regra_Preco_Sugerido_Minimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Preco_Sugerido_Minimo.GotFocus

        Call ComFocus(Me, txt_Regra_Preco_Sugerido_Minimo, "Regra para Cálculo do Preço Sugerido Mínimo.", 0)

    End Sub

    Private Sub txt_Regra_Preco_Sugerido_Minimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Preco_Sugerido_Minimo.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Regra_Preco_Sugerido_Minimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Preco_Sugerido_Minimo.LostFocus

        Call SemFocus(Me, txt_Regra_Preco_Sugerido_Minimo, 1)

    End Sub

    Private Sub btn_Regra_Preco_Sugerido_Minimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Regra_Preco_Sugerido_Minimo.Click

        frm_Chamou = Me.Name & "_Preco_Sugerido_Minimo"

        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Busca_Descricao_Tecla turns the configured key code into SendKeys syntax inside
            ' braces, so the click arrives at KeyDown as that key.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs after Load's Novo(0). If the company and branch already have a rule, a single CD_ID
    ''' matching them is fetched and loaded. Otherwise the blank new-record state stays.
    ''' </summary>
    Private Sub frm_Simulador_Venda_Regra_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If Busca_Count("TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração."
                Application.DoEvents()

                ' CD_ID > 0 excludes zero ids. That is the same value Gravar uses as its
                ' empty-open filter.
                Codigo_Pesquisado = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA", "CD_ID > 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
