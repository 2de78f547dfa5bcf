' Maintains one state record at a time in TBL_ENDERECO_ESTADOS. It reads through the view
' SEL_ENDERECO_ESTADOS and writes through a pessimistic ADODB recordset. Toolbar buttons send
' keystrokes back to the form, and the form's KeyDown handler routes them to Novo, Gravar,
' Localizar, Alterar, Excluir, Cancelar or Relatorio. These routines share TbEstados, which holds
' the current row, and lbl_Cod, whose numeric text marks a saved record. They also share the
' global Codigo_Pesquisado, which carries a chosen code into Localizar, and Localizar resets it to
' zero. Controla_Botoes switches the screen between new (1), edit (3) and view (4) modes. A
' disabled btn_Editar is the sign, checked before saving, printing, searching and closing, that
' the screen may hold unsaved changes.
Imports ADODB
Imports System.Reflection.MethodBase


Public Class frm_Estados

#Region "Variaveis Globais"

    ''' <summary>
    ''' Holds the row on screen. Localizar opens it on the view and Gravar reopens it on the table
    ''' for inserts. frm_Estados_Load sets its connection and client-side cursor before any Open,
    ''' and FormClosed closes and releases it.
    ''' </summary>
    Private TbEstados As New ADODB.Recordset
    ''' <summary>
    ''' Permission row filled by Get_Permissao_Usuario during Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR fields are compared with True/False to gate every editing action and the save
    ''' prompts.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken by Controla_Botoes(4). A one-element array means no
    ''' snapshot has been taken since the last reset.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Previous snapshot, compared with Vetor_Dados_Atual to write change history. Case 1 of
    ''' Controla_Botoes shrinks it back to one element so the first save of a new record writes no
    ''' history.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
#End Region

#Region "Declaracoes de Procedimentos e Funcoes"

    ''' <summary>
    ''' Assigns toolbar icons by fixed positions in the shared image list of frm_Principal. If the
    ''' list has fewer than 97 images, the exception goes to Trata_Erros and the assignments after
    ''' the failing one are skipped.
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
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the screen mode from Comando: 1 is a new blank record, 3 is editing the loaded record
    ''' and 4 is viewing a saved record. Any other value only updates the status bar. Permissions
    ''' decide which buttons each mode enables.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try


            ' DoEvents lets the status bar repaint before the button work runs.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the user has none of the three permissions, the screen stays read-only whatever
            ' Comando asks for. This branch also skips the history snapshot that Case 4 would
            ' take.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo takes 2 on the read-only paths and 1 when editing is allowed.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled on a blank record so the user can drop it through
                            ' the "Cancelar Cadastro?" branch of Excluir, which deletes nothing.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        ' Shrinking both snapshots to one element makes the next
                        ' Controla_Botoes(4) skip the history write and only store a fresh
                        ' baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Only a suggested code shown to the user. The saved key is read back from
                        ' CD_ESTADO after Update in Gravar, not taken from this box.
                        txt_Codigo.Text = Busca_MaxItem("CD_ESTADO", "TBL_ENDERECO_ESTADOS", "")
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode. Without X_ALTERAR no button or field changes here, so the screen
                    ' stays as it was.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If
                    ' View mode, reached after Localizar and after a successful Gravar(0). Save
                    ' and delete are turned off and New and Edit follow the permissions.
                    Case 4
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
                        Call Formata_Campos()

                        'Verifica se os valores do vetor antigo sao diferentes dos atuais, se forem grava as alteracoes
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Only a snapshot with more than one element counts as a baseline, which
                        ' rules out the one-element arrays left by Case 1.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENDERECO_ESTADOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current array object becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the record on screen, saving it first when needed. The report is filtered by lbl_Cod,
    ''' so printing without a saved code is not possible.
    ''' </summary>
    Private Sub Relatorio()

        Try
            'Verifica se existe um registro cadastrado
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A record that was never saved is saved silently. If the save fails validation or
                ' is blocked, lbl_Cod stays non-numeric and printing stops.
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub

                End If
            Else
                'Este trecho trata da gravacao do registro apos uma alteracao
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the loaded record is being edited, so the user
                    ' is offered a save before printing. Answering No prints what is in the
                    ' database.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-setup dialog opens before the report so the user can choose output
            ' options.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is shared with Centra_Relatorio and limits the report to this
            ' code. For example, lbl_Cod "12" gives "{SEL_ENDERECO_ESTADOS.CD_ESTADO} = 12".
            Ds_Formula_Relatorio = "{SEL_ENDERECO_ESTADOS.CD_ESTADO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Enderecos_Estados.lay", "RELAÇÃO DE ESTADOS CADASTRADOS.", "Relatório de Estados{ Cadastrados", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & GetCurrentMethod.Name, _
                            Me.Name, _
                            Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the loaded record into edit mode and puts the cursor on the state name.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' The edit key reaches here through KeyDown even when the button is disabled. This
            ' guard keeps the keyboard shortcut bound by the same rule as the button.
            If Not btn_Editar.Enabled Then Exit Sub 'Trap para desabilitar o menu

            Call Controla_Botoes(3)
            If txt_Estado.Enabled Then txt_Estado.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                         "Natureza do Evento: " & GetCurrentMethod.Name, _
                                         Me.Name, _
                                         Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Drops unsaved changes. A saved record is reloaded from the database, and an unsaved one is
    ''' cleared back to a fresh new-record screen.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads this global as its input and sets it back to 0 after opening the
                ' row.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the saved record or abandons a blank one, then leaves the screen on a new record.
    ''' Deletion needs btn_Excluir enabled, which Controla_Botoes allows only in new or edit mode.
    ''' </summary>
    Private Sub Excluir()

        Try
            If Not btn_Excluir.Enabled Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluindo Dados."
            Application.DoEvents()

            'Registro já gravado
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Cidade : " & txt_Estado.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' The record is removed by its code. TbEstados still points at the deleted row
                ' until Novo(2) closes it below.
                Call Deleta_Dados("TBL_ENDERECO_ESTADOS", "(CD_ESTADO = " & lbl_Cod.Text & ")")
            Else        'Registro não gravado. Nenhum registro no Banco
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Comando 2 skips the save prompt of Novo and closes TbEstados, so the next save
            ' starts from a freshly opened recordset.
            Call Novo(2)

            If txt_Estado.Enabled Then txt_Estado.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields and writes the screen into TbEstados, inserting or updating.
    ''' With Comando 0 a successful save switches to view mode. Other values leave the buttons
    ''' unchanged, and every caller shown here passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If Not btn_Salvar.Enabled Then Exit Sub
            ' Queues a Tab keystroke to move focus off the field being typed in, so that field's
            ' own handlers can run as it loses focus.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' All three required-field checks run before any return, so every empty field is
            ' marked together rather than one per attempt.
            If Trim(txt_Pais.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, _
                                   txt_Pais, _
                                   "Sigla do Estado é Obrigatório.", _
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Estado.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, _
                                   txt_Estado, _
                                   "Nome do Estado é Obrigatório.", _
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Mascara.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, _
                                   txt_Mascara, _
                                   "Mascara da Inscrição Estadual é Obrigatório.", _
                                   ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider sees marks from the checks above and also those left by
            ' Validating handlers, such as an unknown country code.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", _
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                       My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                ' On failure btn_Salvar stays enabled. Novo checks this to tell that the save did
                ' not happen.
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            'Inicia Gravação se nao ouver erro
            Call Loading_Inicia(False)

            ' For the UFs "SC" and "AL", PAF_ECF index 0 is replaced by 1 before saving, and the
            ' user is told. Any other UF keeps the chosen index.
            Select Case txt_SiglaUF.Text
                Case "SC", "AL"
                    If cmb_PAF_ECF.SelectedIndex = 0 Then
                        cmb_PAF_ECF.SelectedIndex = 1
                        MsgBox("PARA A UF INFORMADA O PAF-ECF É OBRIGATÓRIO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    End If
            End Select

            'Inicia Gravação se nao ouver erro
            With TbEstados

                Dim SQL As String = ""
                ' State 0 means closed. The rowset filtered on CD_ESTADO = 0 is opened only as the
                ' target for AddNew on the base table.
                If .State = 0 Then
                    SQL = "SELECT * " & _
                          "FROM DBO.TBL_ENDERECO_ESTADOS " & _
                          "WHERE (CD_ESTADO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                Else
                    ' The recordset may still hold a row from an earlier Localizar, for example
                    ' after Novo(0) on a viewed record. A new record therefore reopens it on the
                    ' base table before AddNew.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .Close()
                        SQL = "SELECT * " & _
                              "FROM DBO.TBL_ENDERECO_ESTADOS " & _
                              "WHERE (CD_ESTADO = 0)"
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    End If
                End If

                ' A numeric lbl_Cod means TbEstados already holds that row, from Localizar or from
                ' an earlier save, and it is updated in place.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    ' The creating user is set only on insert. CD_USUARIOAT on the next line
                    ' records the latest editor on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ESTADO").Value = txt_Estado.Text
                .Fields("CD_PAIS").Value = txt_Pais.Text
                .Fields("DS_UF").Value = txt_SiglaUF.Text
                .Fields("DS_MARCARA_INSCRICAO").Value = txt_Mascara.Text
                ' CDbl throws on text that is not numeric. The Catch below then cancels the
                ' pending AddNew or edit and reports the error.
                .Fields("AL_ICMS_DENTRO").Value = CDbl(txt_AlICMS_Dentro.Text)
                .Fields("AL_ICMS_FORA").Value = CDbl(txt_AlICMS_Fora.Text)
                .Fields("X_PAF_ECF").Value = cmb_PAF_ECF.SelectedIndex
                .Fields("AL_IBS_ESTADUAL").Value = CDbl(txt_AlIBS_Estadual.Text)
                .Fields("AL_CBS").Value = CDbl(txt_AlCBS.Text)
                ' PR_FCP is written only when the box holds a number. A blank box leaves the
                ' column at whatever the row already had.
                If IsNumeric(txt_Fundo_Combate_Pobreza.Text) AndAlso Not String.IsNullOrEmpty(txt_Fundo_Combate_Pobreza.Text) Then
                    ' CDbl parses the culture-formatted text, and the resulting Double is turned
                    ' back into a string whose comma is replaced by a dot. For example, "2,5"
                    ' becomes 2.5 and is stored as "2.5" under a comma-decimal culture.
                    .Fields("PR_FCP").Value = Replace(CDbl(txt_Fundo_Combate_Pobreza.Text), ",", ".")
                End If

                ' The update time comes from the database server rather than the local clock, with
                ' argument 4 passed to Busca_DataHora_Servidor.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The mode switch, including the history snapshot, runs before lbl_Cod receives a new
            ' record's code below.
            If Comando = 0 Then Call Controla_Botoes(4)

            ' CD_ESTADO is never assigned in this routine, so the value read back after Update is
            ' the one the database produced. From then on lbl_Cod marks the record as saved.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbEstados.Fields("CD_ESTADO").Value
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 means open. CancelUpdate drops a half-filled AddNew or edit so the recordset
            ' is not left in a pending state for the next save.
            If TbEstados.State = 1 AndAlso Not TbEstados.BOF AndAlso Not TbEstados.EOF Then TbEstados.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado, fills the screen and switches to view
    ''' mode. A value of 0 means nothing was chosen, and the routine returns without touching the
    ''' screen.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Type_Cast runs before the fields are refilled, just as Novo and Cancelar call it
            ' before entering new mode.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbEstados

                ' The recordset is reopened on every load so it holds exactly the requested row,
                ' with a pessimistic lock that Gravar later updates through.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                'Monta SQL em Função do ID passado
                Dim SQL As String = ""
                SQL = "SELECT * " & _
                      "FROM DBO.SEL_ENDERECO_ESTADOS " & _
                      "WHERE (CD_ESTADO = " & Codigo_Pesquisado & ")"

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The code is consumed here, so Shown and the search key do not reload the same
                ' record later.
                Codigo_Pesquisado = 0

                SQL = String.Empty
                ' Each field is copied only when it holds a number, date or non-null value. A null
                ' column therefore leaves the control as Type_Cast left it. If no row matches,
                ' reading the fields raises an error that the Catch reports.
                If IsNumeric(.Fields("CD_ESTADO").Value) Then lbl_Cod.Text = .Fields("CD_ESTADO").Value
                If IsNumeric(.Fields("CD_ESTADO").Value) Then txt_Codigo.Text = .Fields("CD_ESTADO").Value
                If IsNumeric(.Fields("CD_PAIS").Value) Then txt_Pais.Text = .Fields("CD_PAIS").Value
                If IsNumeric(.Fields("AL_ICMS_DENTRO").Value) Then txt_AlICMS_Dentro.Text = .Fields("AL_ICMS_DENTRO").Value
                If IsNumeric(.Fields("AL_ICMS_FORA").Value) Then txt_AlICMS_Fora.Text = .Fields("AL_ICMS_FORA").Value
                If IsNumeric(.Fields("AL_IBS_ESTADUAL").Value) Then txt_AlIBS_Estadual.Text = .Fields("AL_IBS_ESTADUAL").Value
                If IsNumeric(.Fields("AL_CBS").Value) Then txt_AlCBS.Text = .Fields("AL_CBS").Value


                If Not IsDBNull(.Fields("DS_ESTADO").Value) Then txt_Estado.Text = .Fields("DS_ESTADO").Value
                If Not IsDBNull(.Fields("DS_UF").Value) Then txt_SiglaUF.Text = .Fields("DS_UF").Value
                If Not IsDBNull(.Fields("DS_MARCARA_INSCRICAO").Value) Then txt_Mascara.Text = .Fields("DS_MARCARA_INSCRICAO").Value
                ' The stored X_PAF_ECF number is used directly as the combo index, matching how
                ' Gravar saves SelectedIndex.
                cmb_PAF_ECF.SelectedIndex = Convert.ToInt32(TbEstados.Fields("X_PAF_ECF").Value)
                If IsNumeric(.Fields("PR_FCP").Value) Then txt_Fundo_Combate_Pobreza.Text = .Fields("PR_FCP").Value
                'Datas do Cadastro
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'Pesquisa USUARIO e atualiza tela
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                'Pesquisa Pais e retorna o valor para o label oculto
                If Not IsDBNull(.Fields("DS_PAIS").Value) Then lbl_Pais.Text = .Fields("DS_PAIS").Value
            End With

            ' txt_DescCampo keeps the focused control's text as loaded. The Validating handlers
            ' compare against it to skip checks when the value has not changed.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' View mode takes the history baseline from the values just loaded.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & GetCurrentMethod.Name, _
                            Me.Name, _
                            Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request: it needs btn_Novo enabled and offers to
    ''' save an edit in progress. Comando 2 comes after a delete and closes TbEstados. Other values
    ''' go straight to the blank screen.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' Load calls Novo(0) too, so if btn_Novo is disabled at that moment the screen is
                ' left as designed.
                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful Gravar(0) disables btn_Salvar through Controla_Botoes(4).
                        ' If it is still enabled the save failed, and leaving keeps the user's
                        ' data on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' The deleted row must not stay in the recordset. Gravar reopens a closed
                ' recordset on the base table.
                If TbEstados.State = ADODB.ObjectStateEnum.adStateOpen Then TbEstados.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets blank or non-numeric rate boxes to 0 and formats every rate with the "Standard" format,
    ''' two decimals in the current culture. For example, "7" becomes "7.00" or "7,00". The FCP box
    ''' is formatted but never set to 0, so it can stay blank, and Gravar treats blank as no value.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_AlICMS_Dentro.Text) Then txt_AlICMS_Dentro.Text = 0
            If Not IsNumeric(txt_AlICMS_Fora.Text) Then txt_AlICMS_Fora.Text = 0
            If Not IsNumeric(txt_AlIBS_Estadual.Text) Then txt_AlIBS_Estadual.Text = 0
            If Not IsNumeric(txt_AlCBS.Text) Then txt_AlCBS.Text = 0

            txt_AlICMS_Dentro.Text = Format(txt_AlICMS_Dentro.Text, "Standard")
            txt_AlICMS_Fora.Text = Format(txt_AlICMS_Fora.Text, "Standard")
            txt_AlIBS_Estadual.Text = Format(txt_AlIBS_Estadual.Text, "Standard")
            txt_AlCBS.Text = Format(txt_AlCBS.Text, "Standard")
            txt_Fundo_Combate_Pobreza.Text = Format(txt_Fundo_Combate_Pobreza.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try
    End Sub

#End Region

#Region "Declaracoes de Eventos"

    ''' <summary>
    ''' Closes both recordsets if open, drops the references and hands the form to Libera_Form once
    ''' closing can no longer be cancelled.
    ''' </summary>
    Private Sub frm_Estados_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbEstados.State = ADODB.ObjectStateEnum.adStateOpen Then TbEstados.Close()
            TbEstados = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                      "Natureza do Evento: " & GetCurrentMethod.Name, _
                                      Me.Name, _
                                      Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save before closing, but only to users with X_Alterar. A disabled Edit button, in
    ''' new or edit mode, counts as unsaved work.
    ''' </summary>
    Private Sub frm_Estados_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case (MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title))
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open with its data untouched.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' Choosing No clears the error marks, so the Verifica_ErrorProvider
                            ' check below does not block the close.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed here
                                ' directly after the user declines to save.
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' If Gravar(0) failed validation its marks are still set, and this keeps the form
                ' open so the user can correct them.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. Toolbar clicks arrive here as synthetic keystrokes, so keyboard
    ''' and buttons follow the same path and guards. Each command needs its Cd_* key with Shift up,
    ''' and the first match runs and returns.
    ''' </summary>
    Private Sub frm_Estados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And _
               e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Estado.Enabled Then txt_Estado.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And _
               e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            ' Search: may offer to save the record in progress, then opens the shared search
            ' dialog and loads the chosen record.
            If e.KeyCode = Cd_Pesquisar And _
               e.Shift = False Then
                'Verifica se existe um registro cadastrado
                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        ' The save offer is made only while editing and only when
                        ' Verifica_Localizar returns True for the current code. Declining clears
                        ' the error marks so the check below does not stop the search.
                        If Verifica_Localizar(lbl_Cod.Text, _
                                              "TBL_ENDERECO_ESTADOS", _
                                              "CD_ESTADO", _
                                              0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If

                        End If
                    End If
                End If

                ' Marks still present, for example after a failed save, cancel the search so the
                ' invalid data stays visible.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' The frm_Nome value "_Estados" appended to the form name tells the shared search
                ' dialog which lookup is wanted.
                frm_Nome = Me.Name & "_Estados"

                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

                'reinicia variaveis apos gravacao e busca dados
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And _
               e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And _
               e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And _
               e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            ' Focus moves to the name field before the reload, so focus does not sit on a control
            ' that Cancelar is about to refill.
            If e.KeyCode = Cd_Cancelar And _
               e.Shift = False Then
                e.Handled = False
                If txt_Estado.Enabled Then txt_Estado.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And _
               e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENDERECO_ESTADOS", "SEL_ENDERECO_ESTADOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And _
               e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & GetCurrentMethod.Name, _
                                   Me.Name, _
                                   Nothing)
        End Try
    End Sub

    Private Sub frm_Estados_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter_Tab runs on every key pressed anywhere on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & GetCurrentMethod.Name, _
                                   Me.Name, _
                                   Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must load before Novo(0) reaches Controla_Botoes, which
    ''' reads TbPermissoes, and the connection and cursor location must be set before any Open of
    ''' TbEstados.
    ''' </summary>
    Private Sub frm_Estados_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The tab manager is created outside the Try, so an error there is not passed to
        ' Trata_Erros.
        Dim gerenciador_Tab As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            Dim scheme As nMivorio.TabOrder.TabOrderManager.TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            gerenciador_Tab.SetTabOrder(scheme)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            TbEstados.ActiveConnection = CnBanco
            TbEstados.CursorLocation = CursorLocationEnum.adUseClient
            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                           Me.Name, _
                           Nothing)
        End Try

    End Sub

    Private Sub txt_Estado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Estado.GotFocus
        ' ComFocus receives the hint text shown for this field. The last argument is 0 here and
        ' for txt_Codigo, and 1 for the other fields.
        Call ComFocus(Me, txt_Estado, "Nome do Estado.", 0)
    End Sub

    Private Sub txt_Estado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Estado.KeyPress
        ' Letras returns the character to keep. A replacement character changes what the box
        ' receives.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Estado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Estado.Validating
        Try

            ' An unchanged name, compared with the text saved at load, skips validation and keeps
            ' any current mark.
            If txt_Estado.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Estado.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, _
                                   txt_Estado, _
                                   "O Nome do Estado é Obrigatório.", _
                                   ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears this field's error mark, so Verifica_ErrorProvider no
                ' longer counts it.
                Call Provider_Erro(frm_Principal.ErrorProvider, _
                                   txt_Estado, _
                                   "", _
                                   ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                            "Natureza do Evento: " & GetCurrentMethod.Name, _
                            Me.Name, _
                            Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button sends its command key back to the form, so the KeyDown handler, with
    ''' its permission and mode guards, stays the only place commands run.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou records this form as the one that started the search, set before the key
            ' is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                           "Natureza do Evento: " & GetCurrentMethod.Name, _
                                           Me.Name, _
                                           Nothing)
        End Try
    End Sub

    Private Sub txt_Estado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Estado.TextChanged

    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Estados_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                            "Natureza do Evento: " & GetCurrentMethod.Name, _
                                            Me.Name, _
                                            Nothing)
        End Try
    End Sub

    Private Sub txt_Estado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Estado.LostFocus

        Try

            Call SemFocus(Me, txt_Estado, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                          "Natureza do Evento: " & GetCurrentMethod.Name, _
                                          Me.Name, _
                                          Nothing)
        End Try
    End Sub

    Private Sub txt_Pais_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais.GotFocus
        Call ComFocus(Me, txt_Pais, "Código do País.", 1)
    End Sub

    Private Sub txt_Pais_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais.LostFocus
        Call SemFocus(Me, txt_Pais, 1)
    End Sub

    Private Sub txt_Pais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pais.KeyDown
        Try

            ' The Cd_Campo_Pesq key opens the country search, just like clicking btn_Pais.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Pais_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                          "Natureza do Evento: " & GetCurrentMethod.Name, _
                                          Me.Name, _
                                          Nothing)
        End Try
    End Sub

    Private Sub txt_Pais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais.KeyPress
        ' The key is filtered by its character code through Numeros, and the returned code becomes
        ' the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the country code against TBL_ENDERECO_PAIS and shows its name in lbl_Pais. An unknown
    ''' code blocks focus from leaving the box.
    ''' </summary>
    Private Sub txt_Pais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pais.Validating

        Try
            ' The empty-field check comes before the unchanged-text check, so an empty country
            ' code is always flagged.
            If Trim(txt_Pais.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, _
                                    txt_Pais, _
                                    "Código do País é Obrigatório.", _
                                    ErrorIconAlignment.MiddleLeft)
                lbl_Pais.Text = ""
                Exit Sub

            Else
                If txt_Pais.Text = txt_DescCampo Then Exit Sub
                If IsNumeric(txt_Pais.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando País."
                    Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient


                        Dim SQL As String = "SELECT DS_PAIS " & _
                                            "FROM DBO.TBL_ENDERECO_PAIS " & _
                                            "WHERE CD_PAIS = " & txt_Pais.Text

                        Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                        SQL = String.Empty

                        ' With the client-side cursor set above, RecordCount is an exact count, so
                        ' 0 reliably means no country has this code.
                        If .RecordCount = 0 Then
                            'Não posso deletar a descrição pois está ligada ao Banco
                            Call Provider_Erro(frm_Principal.ErrorProvider, _
                                                txt_Pais, _
                                                "Nenhum Registro com este Código.", _
                                                ErrorIconAlignment.MiddleLeft)
                            ' Cancelling the Validating event keeps focus in the box until a valid
                            ' code is entered.
                            e.Cancel = True
                        Else
                            lbl_Pais.Text = .Fields("DS_PAIS").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, _
                                               txt_Pais, _
                                               "", _
                                               ErrorIconAlignment.MiddleLeft)
                        End If

                        ' The lookup recordset is local and is closed on both paths once the name
                        ' is copied.
                        .Close()
                        Rst = Nothing
                    End With

                Else
                    ' Non-numeric text clears the name and the mark without a lookup.
                    lbl_Pais.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, _
                                              txt_Pais, _
                                              "", _
                                              ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                          "Natureza do Evento: " & GetCurrentMethod.Name, _
                                          Me.Name, _
                                          Nothing)
        End Try

    End Sub

    Private Sub btn_Pais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pais.Click

        Try
            ' The frm_Nome value "_Pais" appended to the form name tells the shared search dialog
            ' that a country is being chosen.
            frm_Nome = Me.Name & "_Pais"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Pais", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                          "Natureza do Evento: " & GetCurrentMethod.Name, _
                                          Me.Name, _
                                          Nothing)
        End Try
    End Sub

    Private Sub txt_Mascara_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mascara.GotFocus
        Call ComFocus(Me, txt_Mascara, "Mascara da Inscrição Estadual.", 1)
    End Sub

    Private Sub txt_Mascara_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Mascara.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Mascara_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Mascara.LostFocus
        Call SemFocus(Me, txt_Mascara, 1)
    End Sub

    Private Sub txt_Mascara_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Mascara.Validating
        ' Only emptiness is checked for the mask. Any non-blank text clears the mark.
        If Trim(txt_Mascara.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, _
                               txt_Mascara, _
                               "Mascara da Inscrição Estadual é Obrigatório.", _
                               ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, _
                               txt_Mascara, _
                               "", _
                               ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
    End Sub

    Private Sub txt_AlICMS_Dentro_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlICMS_Dentro.GotFocus
        Call ComFocus(Me, txt_AlICMS_Dentro, "Alíquota de ICMS Dentro do Estado.", 1)
    End Sub

    Private Sub txt_AlICMS_Dentro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlICMS_Dentro.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_AlICMS_Dentro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlICMS_Dentro.LostFocus
        Call SemFocus(Me, txt_AlICMS_Dentro, 1)
    End Sub

    Private Sub txt_AlICMS_Dentro_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlICMS_Dentro.Validating
        ' Formata_Campos reformats every rate box, not just this one, each time one of them is
        ' validated.
        Call Formata_Campos()
    End Sub

    Private Sub txt_AlICMS_Fora_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlICMS_Fora.GotFocus
        Call ComFocus(Me, txt_AlICMS_Fora, "Alíquota de ICMS Fora do Estado.", 1)
    End Sub

    Private Sub txt_AlICMS_Fora_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlICMS_Fora.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_AlICMS_Fora_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlICMS_Fora.LostFocus
        Call SemFocus(Me, txt_AlICMS_Fora, 1)

    End Sub

    Private Sub txt_AlICMS_Fora_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlICMS_Fora.Validating
        Call Formata_Campos()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is available only for saved records, since a non-numeric lbl_Cod has no entries
        ' to show.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Jumps to the record whose code is typed in txt_Codigo. The box is for lookup only and never
    ''' becomes the saved key.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Skips the lookup when the text still equals the value captured at load, so leaving
            ' the box without changes does not reload.
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo.Text) Then

                Dim Rst As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Dim SQL As String = "SELECT CD_ESTADO " & _
                                        "FROM DBO.TBL_ENDERECO_ESTADOS " & _
                                        "WHERE (CD_ESTADO = " & txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        'Posiciona o RecordSet de pesquisa no item selecionado na Grid Central
                        'Manda carregar o RecordSet com o item que foi passado como parâmetro
                        Codigo_Pesquisado = Rst.Fields("CD_ESTADO").Value
                        Call Localizar()

                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & _
                                      "O Código Digitado é Utilizado Apenas para Pesquisa.",
                               MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)

                        If txt_Estado.Enabled Then txt_Estado.Focus()
                        ' An unknown code empties the box and starts a new record. Novo(0) may
                        ' first offer to save an edit in progress.
                        txt_Codigo.Text = ""
                        Call Novo(0)

                    End If

                    .Close()
                    ' The lookup recordset is closed after either outcome. The record itself is
                    ' loaded into TbEstados by Localizar.
                    Rst = Nothing

                End With
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & GetCurrentMethod.Name, _
                             Me.Name, _
                             Nothing)
        End Try
    End Sub

    Private Sub txt_AlIBS_Estadual_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AlIBS_Estadual.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_AlIBS_Estadual_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AlIBS_Estadual.KeyPress
        ' Allows digits, control keys such as Backspace and a single comma. For example, with
        ' "3,5" already typed, a second "," is rejected and any letter is always rejected.
        e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = ","c OrElse Char.IsControl(e.KeyChar)) OrElse (e.KeyChar = ","c AndAlso DirectCast(sender, TextBox).Text.Contains(","))
    End Sub

    Private Sub txt_AlCBS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AlCBS.Validating
        Formata_Campos()
    End Sub

    Private Sub txt_AlCBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AlCBS.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = ","c OrElse Char.IsControl(e.KeyChar)) OrElse (e.KeyChar = ","c AndAlso DirectCast(sender, TextBox).Text.Contains(","))
    End Sub

    Private Sub txt_Fundo_Combate_Pobreza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fundo_Combate_Pobreza.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = ","c OrElse Char.IsControl(e.KeyChar)) OrElse (e.KeyChar = ","c AndAlso DirectCast(sender, TextBox).Text.Contains(","))
    End Sub

#End Region


End Class
