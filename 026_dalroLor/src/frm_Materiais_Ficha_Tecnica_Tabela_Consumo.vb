' Maintains consumption-table records, each holding a single name, through a form whose toolbar
' buttons send their shortcut keys so that every action runs through the KeyDown handler. That
' handler dispatches to Novo, Gravar, Localizar, Alterar, Excluir, Cancelar and Relatorio. Those
' routines share the TbTabela_Consumo recordset and treat lbl_Cod.Text as the record key: a
' numeric value means a saved record and anything else means a new one. Controla_Botoes applies
' the user's permission flags from TbPermissoes, which Load fills before anything reads it. When a
' record is reloaded, Controla_Botoes also compares before/after snapshots of the screen so that
' changes can be logged.
Imports System.ComponentModel
Imports ADODB
Public Class frm_Materiais_Ficha_Tecnica_Tabela_Consumo

    ''' <summary>
    ''' Holds the row currently on screen. Localizar opens it on the SEL_ view filtered by code, and
    ''' Gravar writes through that open row. Only when Novo has closed it does Gravar open an empty
    ''' query on the table and call AddNew.
    ''' </summary>
    Dim TbTabela_Consumo As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields drive
    ''' the button rules here and in FormClosing and KeyDown, so it must be open before any of those
    ''' run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen snapshot taken on each reload in Controla_Botoes case 4. After the change log is
    ''' written it becomes the previous snapshot.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous reload. While it is only the single slot left by ReDim(0), its
    ''' length is 1, so no change log is written.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    '================================================================================================

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Filters permissions by this form's name and the logged-in user's code, so each form
            ' gets its own flags per user.
            Dim Consulta_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Consulta_Sql)

            Consulta_Sql = String.Empty

            ' The caption gets the read-only suffix only when all three flags are False. Any one
            ' granted right keeps the normal caption.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's shared image list, so reordering
    ''' that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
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

            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets which fields and buttons are usable for a given mode. Novo and Cancelar pass 1, Alterar
    ''' passes 3 and Localizar passes 4. A btn_Editar that is disabled while the user has X_ALTERAR
    ''' is what other routines read as "unsaved new or edited record".
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no include, delete or alter right, the form is locked whatever Comando says,
            ' and the mode-specific steps below, including the change log, are skipped.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New-record mode. Excluir stays enabled so the user can abandon the entry,
                    ' and Excluir takes its "Cancelar Cadastro?" path because lbl_Cod is not
                    ' numeric.
                    Case 1
                        'Teste Para Definir Btns de Acordo Com A Permissao de Usuario (Inclusao, Alteracap E Exclusao)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clears both snapshots so that the first reload after a new record is
                        ' saved only captures a baseline and does not log a diff against the
                        ' previous record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR, nothing changes here and the form stays in view mode.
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
                    ' View mode after a record is loaded: fields are locked, Salvar is off and
                    ' Editar depends on X_ALTERAR. Gravar's success therefore disables btn_Salvar,
                    ' which FormClosing checks.
                    Case 4   'Localizar
                        Call Habilita_Campo(2, Me)

                        'Teste Para Definir Btns de Acordo Com A Permissao de Usuario (Inclusao, Alteracap E Exclusao)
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

                        ' Takes a new snapshot and, if a real earlier snapshot exists, writes the
                        ' differences for this code. Example: load, edit, save. The first load
                        ' only stores Anterior, and the reload after saving logs Anterior against
                        ' the edited values.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_TABELA_CONSUMO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Before printing, it makes sure the record on screen exists in the database, because the
    ''' report is filtered by its code.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' For a new record it saves first. If lbl_Cod is still not numeric afterwards,
            ' validation or the save failed and the report is not opened.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Report selection formula that limits the output to the table whose code is on
            ' screen.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_TABELA_CONSUMO.CD_TABELA} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Materiais_Tabela_Consumo.lay", "RELAÇÃO DE TABELA DE CONSUMO CADASTRADOS.", "Relatório de Tabelas de Consumo Cadastrados", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The guard is needed because the edit shortcut reaches this routine through KeyDown even when
    ''' the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_Tabela.Enabled = True Then
                txt_Tabela.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A saved record is reloaded from the database, and a new one is
    ''' reset to an empty new-record form.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Codigo_Pesquisado is the shared input of Localizar, which resets it to 0 after
                ' use.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved record, or abandons an unsaved new one, and then leaves the form in
    ''' new-record mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes "No" the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Tabela de Consumo : " + txt_Tabela.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                ' Item rows that reference this CD_TABELA are removed before the table row itself,
                ' so no item is left pointing at a deleted table.
                Call Deleta_Dados("TBL_MATERIAIS_TABELA_CONSUMO_ITENS", "(CD_TABELA = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_TABELA_CONSUMO", "(CD_TABELA = " & lbl_Cod.Text & ")")

                MsgBox("Registro Excluído com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Passing 2 skips the button check and save prompt that Novo applies only when Comando
            ' is 0.
            Call Novo(2)

            If txt_Tabela.Enabled = True Then
                txt_Tabela.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the name field. A non-numeric lbl_Cod inserts a new row and a numeric one updates the
    ''' loaded row; either way the record is then reloaded.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab so that the focused control loses focus and its Validating handler can
            ' flag errors before the ErrorProvider check below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A blank or space-only name sets an error here even if Validating was skipped, so the
            ' next check always catches it.
            If Trim(txt_Tabela.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "Nome da Tabela de Consumo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any control still carrying an error message aborts the save and moves focus to that
            ' control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbTabela_Consumo
                ' Reached only when no row is loaded (after Novo closed the recordset). The
                ' CD_TABELA = 0 filter is meant to return no rows, giving an updatable recordset
                ' with the table's columns for AddNew.
                If .State = 0 Then
                    Dim Consulta_Sql As String = "SELECT * FROM DBO.TBL_MATERIAIS_TABELA_CONSUMO WHERE (CD_TABELA = 0)"
                    .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Consulta_Sql = String.Empty
                End If

                ' The creator user is set only on insert. The updating user, name and timestamp
                ' are written on both insert and update.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TABELA").Value = txt_Tabela.Text

                ' The update timestamp comes from the server via Busca_DataHora_Servidor rather
                ' than from the client clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new key is read back through Busca_Identity so that the reload
            ' below can find the row.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_TABELA_CONSUMO")
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading refreshes the dates and logins, switches to view mode and records the
            ' change log through Controla_Botoes(4).
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Discards pending field changes on failure so the recordset is not left mid-edit.
            ' This is only done when it is open and positioned on a row.
            If TbTabela_Consumo.State = 1 AndAlso Not TbTabela_Consumo.BOF AndAlso Not TbTabela_Consumo.EOF Then TbTabela_Consumo.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado into the form and switches to view mode.
    ''' A code of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbTabela_Consumo
                ' ADO cannot open a recordset that is already open, so any previous row is closed
                ' first.
                If .State = 1 Then .Close()

                Dim Consulta_Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_TABELA_CONSUMO WHERE (CD_TABELA = " & Codigo_Pesquisado & ")"
                .Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Resets the shared code at once, so a later call without a new code returns
                ' early.
                Codigo_Pesquisado = 0
                Consulta_Sql = String.Empty

                ' When no row matches, it stops before filling fields or changing buttons.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Each field is copied only when it holds a usable value, so NULL columns leave
                ' the label or textbox as it was.
                If IsNumeric(.Fields("CD_TABELA").Value) = True Then lbl_Cod.Text = .Fields("CD_TABELA").Value
                If IsDBNull(.Fields("DS_TABELA").Value) = False Then txt_Tabela.Text = .Fields("DS_TABELA").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' When the form was not opened from another registration screen, it stores the focused
            ' control's text. txt_Tabela_Validating skips validation while the text still equals
            ' this value.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form into new-record mode. Comando 0 is the user's request, which checks btn_Novo
    ''' and offers to save pending changes; other values skip both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled btn_Editar means the form is in new or edit mode, so unsaved input
                ' may be lost without this prompt.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            ' Closing the recordset makes the next Gravar take the insert path on a fresh empty
            ' query.
            If TbTabela_Consumo.State = 1 Then TbTabela_Consumo.Close()

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    '================================================================================================

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases both recordsets and the form's registration when it closes.
        Try
            If TbTabela_Consumo.State = 1 Then
                TbTabela_Consumo.Close()
            End If

            TbTabela_Consumo = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users with X_ALTERAR whose form is in new or edit
            ' mode. For others, closing is never blocked here.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    ' DefaultButton3 makes Cancel the default, so Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            ' After saving, the form stays open if the save did not complete or
                            ' validation errors remain.
                            Call Gravar(0)
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                            GoTo VerificaErro

                        Case MsgBoxResult.No
                            ' Clearing errors lets the final check below return False, so the form
                            ' closes without saving.
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the child is disposed explicitly
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

VerificaErro:
                ' Any validation error still present keeps the form open. This is also where a
                ' completed "Yes" save ends up.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for every action. The toolbar buttons send these same keys, so keyboard
    ''' and mouse follow one path, and each branch runs only when Shift is not held.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Se Keypreview Igual a True, o Validating dos controles não é Executado
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)

                If txt_Tabela.Enabled Then txt_Tabela.Focus()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)

                Exit Sub
            End If

            ' Search first protects unsaved edits on a record that Verifica_Localizar confirms. It
            ' then opens the search form and loads whatever code that form leaves in
            ' Codigo_Pesquisado.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_TABELA_CONSUMO", "CD_TABELA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Pending validation errors block the search so that invalid input is not silently
                ' replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' Tells the search form which caller and which list are in use before it opens.
                frm_Nome = Me.Name & "_Tabela_Consumo"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Ficha_Tecnica_Tabela_Consumo", False, False)
                Call Localizar()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves to the name field before cancelling, so the form keeps focus on an
                ' editable control after a new-record reset.
                If txt_Tabela.Enabled Then txt_Tabela.Focus()
                Call Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_CONSUMO", "SEL_MATERIAIS_TABELA_CONSUMO")

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

                Exit Sub
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab handles Enter presses for every control, since the form previews keys.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions are loaded first because Novo calls Controla_Botoes, which reads
    ''' TbPermissoes, and the recordset's connection is set before any Open.
    ''' </summary>
    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbTabela_Consumo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Starts the form in new-record mode. If it was opened to show an existing record,
            ' Shown loads it afterwards.
            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Tabela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela.GotFocus
        Call ComFocus(Me, txt_Tabela, "Nome da Tabela de Consumo.", 0)
    End Sub

    Private Sub txt_Tabela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Tabela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela.Validating
        Try
            ' Skips validation when the text has not changed since it was stored in txt_DescCampo,
            ' for example right after a record is loaded.
            If txt_Tabela.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Tabela.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "O Nome da Tabela de Consumo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears any earlier error icon once a non-blank name is entered.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each button sends its configured shortcut key so that the KeyDown handler performs
            ' the action. Changing a key code in Variaveis therefore changes the button too.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent. Localizar compares
            ' frm_Chamou against "CHAMOU_CADASTRO".
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another screen opened this form with frm_Nome set to "CHAMOU_CADASTRO" and a
            ' code above 0, that record is loaded once the form is visible.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Tabela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela.LostFocus
        Call SemFocus(Me, txt_Tabela, 1)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history exists only for saved records, so it opens only when lbl_Cod holds a
        ' code.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Itens_Tabela_Consumo_Click(sender As Object, e As EventArgs) Handles btn_Itens_Tabela_Consumo.Click
        ' Items belong to a saved table, so the detail form opens only when lbl_Cod is numeric.
        If IsNumeric(lbl_Cod.Text) Then Call Centra_Detalhamento(frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Itens, 3)
    End Sub
End Class
