' Maintains the rows of TBL_ENTIDADES_CONTA_CONTABEIS that tie one entity to a company and to
' optional client and supplier ledger accounts, with the entity taken from whichever form opened
' this one. Load reads the user's permission row into TbPermissoes, binds the recordsets to the
' shared connection and calls Novo(0) to start a blank record, while Shown either loads the record
' named by Codigo_Pesquisado or fills the grid. Most toolbar buttons send their shortcut key, so
' the KeyDown handler is the single entry point for new, save, edit, delete, cancel and print.
' Controla_Botoes sets control state for each mode and permission, and in mode 4 it snapshots the
' screen so consecutive snapshots can be logged. Gravar writes through TbEntidades_Conta_Contabil
' and then reloads the grid and, through Localizar, the record itself.
Imports System.ComponentModel
Imports ADODB


Public Class frm_Entidades_Conta_Contabil

    ''' <summary>
    ''' Holds the record on screen: Localizar opens it on the view SEL_ENTIDADES_CONTA_CONTABEIS,
    ''' and Gravar reopens it on the base table for inserts. Novo(2) and FormClosed close it;
    ''' Novo(0) leaves it open.
    ''' </summary>
    Dim TbEntidades_Conta_Contabil As New Recordset
    ''' <summary>
    ''' Given a connection and cursor location in Load and closed in FormClosed; no query is opened
    ''' on it anywhere in this form.
    ''' </summary>
    Dim TbCotacao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the logged user, filled by Get_Permissao_Usuario in Load.
    ''' Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive Controla_Botoes, Relatorio and
    ''' FormClosing, so it must be open with a current row before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to reselect after Carrega_Grid_Itens reloads the data. Set on double-click
    ''' and reset to 0 after a delete; 0 means the default selection is kept.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots used by Controla_Botoes mode 4. A one-element array means no snapshot has
    ''' been taken since the last reset, which is why mode 4 only logs when Vetor_Dados_Anterior has
    ''' more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Builds a query on SEL_PESQUISA_PERMISSOES_USUARIOS for this form's name and the current
    ''' user, opens it into TbPermissoes and appends " - SOMENTE LEITURA" to the title when insert,
    ''' delete and update are all false. It never assigns its Byte result, and Load calls
    ''' Get_Permissao_Usuario instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        ' Esta função tem por finalidade alterar o Titulo do Formulário de acordo
        ' Com a Permissão de Acesso do usuário Logado, no caso de o Acesso ao formulario
        ' nao for Total.

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking database call; the same
            ' pairing of status text and DoEvents appears before each slow step in this form.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim msql As String

            msql = "SELECT * " _
                 & "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                 & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                 & "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, msql)

            msql = ""

            With TbPermissoes

                ' If the query returns no row, reading Fields at EOF raises an ADO error, so the
                ' title is left unchanged and the catch reports the error.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception

            ' Most methods in this form route exceptions to Trata_Erros with the message plus the
            ' current method's name, so a failure ends the method early without propagating to the
            ' caller.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Takes the toolbar icons from frm_Principal.img_Menus by fixed position: 0 through 9 for the
    ''' standard buttons and 96 for the history button. An index missing from that list throws, and
    ''' the remaining assignments are skipped.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 prepares a new record, 3 unlocks the current record for editing,
    ''' and 4 returns to view mode. Habilita_Campo receives 1 where fields should be editable and 2
    ''' otherwise.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)

        ' Esta rotina tem por objetivo controlar o status dos botões
        ' de comando do formulário (menus) de acordo com o status do
        ' Conteúdo do formulário no ar.

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three rights always gets the locked layout, whatever Comando
            ' was requested.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Any other value, including the 2 that Novo uses as its own argument, leaves the
                ' controls as they were and only resets the status text.
                Select Case Comando

                    Case 1 ' Habilita para Cadastro de uma Nova Tabela Contábil de Entidades

                        ' Without insert rights, mode 1 still clears the snapshots, preloads the
                        ' company and enables Cancelar, but saving stays disabled.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one element means the first mode-4 call
                        ' after a new record only records a baseline, so a change is never logged
                        ' against the previously viewed record.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

                        frm_Principal.st_Status.Text = "Buscando dados da Empresa."
                        System.Windows.Forms.Application.DoEvents()
                        ' Preloads the session's company code. Validating is then called by hand,
                        ' because setting Text does not raise it, so lbl_Empresa gets its
                        ' description or the error icon.
                        txt_Empresa.Text = Codigo_Empresa

                        Dim ee As New CancelEventArgs

                        ' A throwaway CancelEventArgs is used, so a Cancel set by the validator
                        ' has no effect here.
                        Call txt_Empresa_Validating(Me, ee)

                        ' Clears every icon on the shared ErrorProvider, including any set just
                        ' above, so a new blank form opens without warnings.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 ' Habilita para Atualização de Dados da Tabela Contábil de Entidades

                        ' Without update rights, mode 3 changes nothing, so Alterar leaves the
                        ' form in view mode.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False

                            btn_Cancelar.Enabled = True

                        End If

                    Case 4 ' Habilita para Demais Ações

                        ' View mode: fields are locked and Novo/Editar follow the insert and
                        ' update rights. Save, delete and cancel stay off until a mode change.
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Trace: open record A, and Anterior holds one element, so nothing is
                        ' logged and Anterior becomes A. After editing and saving, Localizar calls
                        ' mode 4 again: Atual is the new screen, Anterior is A, and both go to
                        ' Grava_Vetor_Dados_Tela with the table name and lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_CONTA_CONTABEIS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' The current snapshot becomes the baseline for the next mode-4 call.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Ensures the record is stored before printing. A record with no ID is saved first, and if it
    ''' still has no ID (the save failed validation or was disabled) the method stops. An existing
    ''' record that is being edited (Editar disabled) prompts for a save when the user has update
    ''' rights.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_ID.Text) Then

                Call Gravar(0)

                ' Gravar only fills lbl_ID after a successful insert, so a non-numeric ID here
                ' means nothing was written.
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    ' Editar is disabled only in modes 1 and 3, so this detects unsaved edits.
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs only when Editar is enabled, which mode 4 sets from the update right, then switches to
    ''' mode 3.
    ''' </summary>
    Private Sub Alterar()

        ' Esta rotina tem por objetivo alterar dados da tela.

        Try

            If btn_Editar.Enabled = True Then

                Call Controla_Botoes(3)

                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

                st_Status.Text = "Pronto."

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database through Localizar, which discards the
    ''' on-screen edits. An unsaved new record is reset by Type_Cast and mode 1, which also preloads
    ''' the company code again.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then

                ' Localizar reads its key from the shared Codigo_Pesquisado and clears it after
                ' opening, so it must be set right before each call.
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            Else

                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Guarded by the Excluir button's state, so the shortcut key cannot delete when the button is
    ''' disabled. A saved record is deleted by entity and ID, while an unsaved one is discarded
    ''' after confirmation; both paths end in Novo(2) to start a fresh record.
    ''' </summary>
    Private Sub Excluir()

        ' Esta rotina tem por objetivo excluir dados.

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' vbDefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox("Confirma Exclusão do Item : " & lbl_ID.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                ' The delete filter uses Val(ed_Entidade.Text), so an empty entity becomes 0 and
                ' matches no row whose CD_ENTIDADE is non-zero.
                Call Deleta_Dados("TBL_ENTIDADES_CONTA_CONTABEIS", "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ID = " & lbl_ID.Text & ")")

                ' The deleted row's index may no longer exist after the reload, so the remembered
                ' selection goes back to the first row.
                Linha_Atual = 0
                Call Carrega_Grid_Itens()

            Else

                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Novo(2) closes TbEntidades_Conta_Contabil, so the next save reopens it on the base
            ' table for an insert.
            Call Novo(2)

            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Validates, then either inserts (lbl_ID not numeric) or updates the row already loaded, and
    ''' ends by reloading the grid and the record. Exits at once when Salvar is disabled, which
    ''' callers such as Relatorio and Novo rely on.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a TAB. The DoEvents below lets it be processed, so the focused field's
            ' Validating handler runs before the error check.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' The company is the only field required here. The two account codes are optional and
            ' are stored as NULL when not numeric.
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any icon still on the shared ErrorProvider, for example an unknown account code,
            ' blocks the save and moves focus to the field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim msql As String = ""

            With TbEntidades_Conta_Contabil

                ' A closed recordset is opened on the base table filtered on CD_ID = 0, giving an
                ' updatable pessimistic cursor with the table's columns for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    msql = "SELECT * FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ID = 0)"
                    .Open(msql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    msql = ""

                ElseIf Not IsNumeric(lbl_ID.Text) Then

                    .Close()

                    msql = "SELECT * FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ID = 0)"
                    .Open(msql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    msql = ""

                End If

                ' For an existing ID neither branch above reopens, so the update is applied to the
                ' current row that Localizar loaded from SEL_ENTIDADES_CONTA_CONTABEIS.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    ' The creator is written only on insert; CD_USUARIOAT below is rewritten on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_EMPRESA").Value = txt_Empresa.Text

                ' IsNumeric("") is False, so a cleared account box writes DBNull and removes the
                ' link.
                If IsNumeric(txt_Conta_CTB_Cli.Text) Then .Fields("CD_CONTA_CTB_CLI").Value = txt_Conta_CTB_Cli.Text Else .Fields("CD_CONTA_CTB_CLI").Value = DBNull.Value
                If IsNumeric(txt_Conta_CTB_For.Text) Then .Fields("CD_CONTA_CTB_FOR").Value = txt_Conta_CTB_For.Text Else .Fields("CD_CONTA_CTB_FOR").Value = DBNull.Value

                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The grid is reloaded before Localizar, and Linha_Atual is kept, so the previously
            ' selected row is reselected.
            Call Carrega_Grid_Itens()

            If Not IsNumeric(lbl_ID.Text) Then

                ' After Update on an added row, CD_ID is read back from the recordset; this turns
                ' the screen into an existing record, so the next save updates instead of
                ' inserting.
                lbl_ID.Text = TbEntidades_Conta_Contabil.Fields("CD_ID").Value

                ' Both branches do the same reload through Localizar, which also runs
                ' Controla_Botoes(4) and so records the snapshot for the change log.
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            Else

                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is adStateOpen. CancelUpdate is attempted only on an open recordset that has
            ' a current row, discarding the pending AddNew or field edits.
            If TbEntidades_Conta_Contabil.State = 1 AndAlso Not TbEntidades_Conta_Contabil.BOF AndAlso Not TbEntidades_Conta_Contabil.EOF Then TbEntidades_Conta_Contabil.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads one record by entity and the key in Codigo_Pesquisado and fills the controls. It
    ''' always ends in view mode, even when no row matches. Type_Cast runs first, so values absent
    ''' or NULL in the row leave the controls as Type_Cast set them.
    ''' </summary>
    Private Sub Localizar()

        ' Esta rotina tem por objetivo carregar todos os dados
        ' de acordo com a PK informada

        Try

            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim msql As String

            With TbEntidades_Conta_Contabil

                ' The recordset may still be open from a previous load or save, and Open on an
                ' open ADO recordset fails, so it is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Val returns the leading number of the text: "" gives 0 and "12abc" gives 12, so
                ' the filter always receives a numeric literal for CD_ENTIDADE.
                msql = "SELECT * " _
                     & "FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS " _
                     & "WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(msql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Cleared right after opening, so a later call without a new key exits at the
                ' guard above instead of reloading this record.
                Codigo_Pesquisado = Nothing

                msql = ""

                ' With no matching row the screen stays as Type_Cast left it and the form switches
                ' to view mode.
                If .RecordCount <= 0 Then

                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)

                    Exit Sub

                End If

                ' Each field is copied only when it holds the expected type (number, date or
                ' non-NULL text), so NULL columns do not raise a conversion error.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value

                If IsNumeric(.Fields("CD_CONTA_CTB_CLI").Value) Then txt_Conta_CTB_Cli.Text = .Fields("CD_CONTA_CTB_CLI").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_FOR").Value) Then txt_Conta_CTB_For.Text = .Fields("CD_CONTA_CTB_FOR").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                If Not IsDBNull(.Fields("DS_CONTA_CTB_CLI").Value) Then lbl_Conta_CTB_Cli.Text = .Fields("DS_CONTA_CTB_CLI").Value
                If Not IsDBNull(.Fields("DS_CONTA_CTB_FOR").Value) Then lbl_Conta_CTB_For.Text = .Fields("DS_CONTA_CTB_FOR").Value

            End With

            ' The header is refilled from the calling form because Type_Cast ran at the start;
            ' mode 4 then takes the snapshot of the fully loaded screen.
            Call Carrega_Dados_Cabecalho()
            Call Controla_Botoes(4)
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 comes from the user or Load: it respects the Novo button and offers to save
    ''' pending edits. Comando 2 comes from Excluir and closes the recordset. Every value then
    ''' resets the screen, switches to mode 1 and reloads the caller's header data.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        ' Esta rotina tem por objetivo limpar ou desabilitar 'apenas'
        ' os campos do cabeçalho do formulário e preparar os controles
        ' para um novo cadastro.
        Try

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                ' Editar is disabled in modes 1 and 3, meaning the screen may hold unsaved input.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)

                        ' If the save left validation errors, the new record is not started and
                        ' the user keeps the current input.
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                    End If

                End If

            End If

            If Comando = 2 Then

                ' State 1 is adStateOpen. Closing it makes the next Gravar open a fresh insert
                ' cursor on the base table.
                If TbEntidades_Conta_Contabil.State = 1 Then TbEntidades_Conta_Contabil.Close()

            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            Call Carrega_Dados_Cabecalho()
            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies entity code, name, registration date and user from the calling form named in
    ''' Variaveis.frm_Chamou. Any other caller name leaves these controls unchanged, and ed_Entidade
    ''' then feeds 0 through Val into every query.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        ' Esta rotina tem por objetivo carregar alguns dados padrão
        ' do formulário que chamou esta tela.

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ' frm_Chamou is used rather than frm_Nome because the lookup buttons overwrite
            ' frm_Nome; Load copies the caller's name here before that can happen.
            Select Case Variaveis.frm_Chamou

                Case "frm_Clientes"

                    ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text

                    ' The source label's text is parsed with CDate and re-emitted as dd/MM/yyyy,
                    ' for example a label reading 3/7/2024 becomes 03/07/2024 under a day-first
                    ' culture. Non-date text leaves ed_DtEmissao unchanged.
                    If IsDate(frm_Clientes.lbl_DtCadastro.Text) Then ed_DtEmissao.Text = Format(CDate(frm_Clientes.lbl_DtCadastro.Text), "dd/MM/yyyy")

                    ed_Usuario.Text = frm_Clientes.lbl_Usuario.Text

                Case "frm_Fornecedor"

                    ed_Entidade.Text = frm_Fornecedor.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Fornecedor.txt_Entidade.Text

                    If IsDate(frm_Fornecedor.lbl_DtCadastro.Text) Then ed_DtEmissao.Text = Format(CDate(frm_Fornecedor.lbl_DtCadastro.Text), "dd/MM/yyyy")

                    ed_Usuario.Text = frm_Fornecedor.lbl_Usuario.Text

            End Select

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Lists every row of SEL_ENTIDADES_CONTA_CONTABEIS for the current entity in dgv_Detalhamento
    ''' and reselects the remembered row. A new DataSet and BindingSource are built on each call,
    ''' replacing the previous binding.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        ' Esta rotina tem por objetivo carregar o grid inferior do formulário
        ' de acordo com a entidade informada

        Try

            Dim DbDados As New DataSet
            Dim BindSource As New BindingSource
            Dim Msql As String = ""

            Msql = "SELECT * " _
                   & "FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS " _
                   & "WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ")"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills DbDados under the table name
            ' "SEL_ENTIDADES_CONTA_CONTABEIS", which the DataMember below looks up by the same
            ' name.
            Set_Data_Pesquisa(Msql, DbDados, "SEL_ENTIDADES_CONTA_CONTABEIS", 0)

            BindSource.DataSource = DbDados
            BindSource.DataMember = DbDados.Tables("SEL_ENTIDADES_CONTA_CONTABEIS").TableName

            dgv_Detalhamento.DataSource = BindSource

            If dgv_Detalhamento.RowCount = 0 Then

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' Row 0 is deselected so only the remembered row is highlighted. A Linha_Atual
                ' past the last row raises and is reported by the catch.
                If Linha_Atual > 0 Then

                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True

                End If

            End If

            Call Loading_Fim(False)

            Msql = ""

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Centres the headers of columns 0, 1, 2 and 4 by position, so the grid must already have at
    ''' least five columns when Shown calls this before the first load.
    ''' </summary>
    Private Sub Alinha_Header()

        ' Esta rotina alinha os títulos de acordo com o tipo da coluna.

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Necessária esta linha caso contrário gera erro de DataBinding
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' State 1 is adStateOpen. Each recordset is closed only if open, and every reference is
    ''' dropped before Libera_Form receives the form.
    ''' </summary>
    Private Sub frm_Entidades_Conta_Contabil_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbEntidades_Conta_Contabil.State = 1 Then TbEntidades_Conta_Contabil.Close()
            TbEntidades_Conta_Contabil = Nothing

            If TbCotacao_Total.State = 1 Then TbCotacao_Total.Close()
            TbCotacao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the configured shortcut codes (Cd_Novo, Cd_Salvar and the rest) to the form's actions,
    ''' but only when Shift is not held. The toolbar buttons send these same keys, so buttons and
    ''' shortcuts share one path. Keys with no matching branch do nothing here.
    ''' </summary>
    Private Sub frm_Entidades_Conta_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Validação para Adição de um Novo Item ao Grid
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Exit Sub

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)
                Exit Sub

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Call Relatorio()
                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False
                Call Alterar()
                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False
                Call Excluir()
                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False
                ' Focus moves to the company box before Cancelar, so the field being left is
                ' validated before the reload or reset.
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Call Cancelar()
                Exit Sub

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_CONTA_CONTABEIS", "SEL_ENTIDADES_CONTA_CONTABEIS")
                Exit Sub

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()
                Exit Sub

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Entidades_Conta_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        ' Esta rotina tem por objetivo evitar o BEEP enquanto se digita.

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When opened from a registration form with a positive Codigo_Pesquisado, the record is loaded
    ''' and the method returns early. In that case header alignment, the grid load and maximizing
    ''' are skipped.
    ''' </summary>
    Private Sub frm_Entidades_Conta_Contabil_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case Variaveis.frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            ' Headers are aligned and AutoGenerateColumns turned off before the first bind, so the
            ' data binding keeps the grid's defined columns.
            Call Alinha_Header()
            Call Carrega_Grid_Itens()

            WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: permissions come first because Novo(0) reaches Controla_Botoes, which
    ''' reads TbPermissoes. Both recordsets get their connection before any Open, and the caller's
    ''' name is saved before Novo fills the header from it.
    ''' </summary>
    Private Sub frm_Entidades_Conta_Contabil_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            With TbEntidades_Conta_Contabil
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbCotacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Saves the caller's name because the lookup buttons later overwrite
            ' Variaveis.frm_Nome with this form's own name.
            Variaveis.frm_Chamou = Variaveis.frm_Nome

            Call Novo(0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only users with update rights are checked. In modes 1 or 3 they get Yes, No or Cancel, with
    ''' Cancel as the default. The close is finally cancelled when validation errors remain, so a
    ''' failed save keeps the form open.
    ''' </summary>
    Private Sub frm_Entidades_Conta_Contabil_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, choosing No disposes the form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' After No the ErrorProvider was cleared, so this is False and the close proceeds.
                ' After Yes, any errors left by Gravar block it.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut's key name in braces, the SendKeys syntax for named
    ''' keys, so the KeyDown handler performs the action and applies the same guards as the
    ''' keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region " Declaração do DataGrid de Detalhamento "

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' A double-click on an empty grid would have no CurrentRow, so it is ignored.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The key is read by column name, so it does not depend on the column order set up in
            ' Alinha_Header.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            ' The row index is remembered so the next Carrega_Grid_Itens, for example after a
            ' save, reselects this row.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Declaração da Empresa "

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus

        Try

            Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus

        Try

            Call SemFocus(Me, txt_Empresa, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each typed character's code is passed through Numeros and replaced by the character it
    ''' returns. The two account boxes use the same filter.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The search key opens the same company lookup as the button beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the typed code in TBL_EMPRESAS and shows its description. Besides the Validating
    ''' event, Controla_Botoes mode 1 calls it directly after preloading the session company.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating

        ' Esta rotina tem por objetivo validar o campo empresa e permitir apenas números

        Try

            ' Text equal to txt_DescCampo is skipped, so that value is never looked up or flagged.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                System.Windows.Forms.Application.DoEvents()

                Dim TbPesquisa As New Recordset
                Dim msql As String

                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                msql = "SELECT CD_EMPRESA, DS_EMPRESA " _
                     & "FROM DBO.TBL_EMPRESAS " _
                     & "WHERE CD_EMPRESA = " & txt_Empresa.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, msql)

                msql = ""

                With TbPesquisa

                    ' An unknown code sets the error icon and cancels validation, which keeps
                    ' focus in the box.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        ' An empty message clears this box's error icon, which lets Gravar's
                        ' Verifica_ErrorProvider check pass for this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbPesquisa = Nothing

            Else

                ' A blank or non-numeric code is flagged but validation is not cancelled, so focus
                ' can leave the box while Gravar still refuses to save.
                lbl_Empresa.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name before Centra_Pesquisa opens frm_PesqEmpresa; this is the
    ''' overwrite that Load guards against by copying the caller's name to frm_Chamou.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        ' Esta rotina tem por objetivo pesquisar o código e descrição de acordo com o nome da Empresa

        Try

            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Declaração da Conta Contábil - Cliente "

    Private Sub txt_Conta_CTB_Cli_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Cli.GotFocus

        Try

            Call ComFocus(Me, txt_Conta_CTB_Cli, "Código da Conta Contábil de Cliente.", 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_CTB_Cli_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Cli.LostFocus

        Try

            Call SemFocus(Me, txt_Conta_CTB_Cli, 1)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_CTB_Cli_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_Cli.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_CTB_Cli_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_CTB_Cli_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_Cli.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Looks up the client account in TBL_CONTABIL_PLANO_CONTAS, restricted to X_TIPO = 0. An
    ''' unknown code is flagged and keeps focus.
    ''' </summary>
    Private Sub txt_Conta_CTB_Cli_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_Cli.Validating

        Try

            If txt_Conta_CTB_Cli.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB_Cli.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Cliente."
                System.Windows.Forms.Application.DoEvents()

                Dim TbPesquisa As New Recordset
                Dim msql As String

                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                msql = "SELECT DS_CONTA " _
                     & "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " _
                     & "WHERE CD_CONTA = " & txt_Conta_CTB_Cli.Text & " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, msql)

                msql = ""

                With TbPesquisa

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Cli, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Conta_CTB_Cli.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Cli, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbPesquisa = Nothing

            Else

                ' Unlike the company box, a blank or non-numeric account clears both the label and
                ' the error, because the account is optional and Gravar stores it as NULL.
                lbl_Conta_CTB_Cli.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Cli, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Conta_CTB_Cli_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Cli.Click

        Try

            ' The "_Cliente" suffix is the only difference from the supplier button; both open the
            ' same frm_PesqContabil_Plano_Contas.
            Variaveis.frm_Nome = Me.Name & "_Cliente"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Declaração da Conta Contábil - Fornecedor "

    Private Sub txt_Conta_CTB_For_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_For.GotFocus
        Call ComFocus(Me, txt_Conta_CTB_For, "Código da Conta Contábil de Fornecedor.", 1)
    End Sub

    Private Sub txt_Conta_CTB_For_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_For.LostFocus
        Call SemFocus(Me, txt_Conta_CTB_For, 1)
    End Sub

    Private Sub txt_Conta_CTB_For_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_For.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_CTB_For_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this handles KeyPress for the supplier account box, with the same Numeros
    ''' filter as the other code boxes.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_For.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same lookup and rules as the client account: X_TIPO = 0, an unknown code cancels validation,
    ''' and a blank or non-numeric value clears the label and error.
    ''' </summary>
    Private Sub txt_Conta_CTB_For_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_For.Validating

        Try

            If txt_Conta_CTB_For.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB_For.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Fornecedor."
                System.Windows.Forms.Application.DoEvents()

                Dim TbPesquisa As New Recordset
                Dim msql As String

                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                msql = "SELECT DS_CONTA " _
                     & "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " _
                     & "WHERE CD_CONTA = " & txt_Conta_CTB_For.Text & " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, msql)

                msql = ""

                With TbPesquisa

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_For, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Conta_CTB_For.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_For, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbPesquisa = Nothing

            Else

                lbl_Conta_CTB_For.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_For, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Conta_CTB_For_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_For.Click

        Try

            ' The "_Fornecedor" suffix is the only difference from the client button; both open
            ' the same frm_PesqContabil_Plano_Contas.
            Variaveis.frm_Nome = Me.Name & "_Fornecedor"

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History opens only for a saved record (numeric ID), setting frm_Nome to this form's name
        ' before opening frm_PesqLog_Alteracoes.
        If IsNumeric(lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

End Class
