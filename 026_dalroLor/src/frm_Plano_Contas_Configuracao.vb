''' <summary>
''' Maintains one row of TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO per company: client, supplier and
''' foreign classifications, plus ranges of starting and ending account codes. On load the form
''' reads the user's permission flags into TbPermissoes, attaches TbConfiguracao to the shared
''' connection, clears the screen with Novo and then calls Localizar to fetch the current company's
''' row. Toolbar buttons only send keystrokes. Those keys reach the KeyDown handler, which routes
''' them to Novo, Gravar, Alterar, Excluir, Cancelar and Relatorio. Controla_Botoes sets the buttons
''' from the permission flags for the mode each action leaves the screen in. A numeric lbl_Cod means
''' a stored record is shown, and the shared Codigo_Pesquisado and frm_Nome values carry selections
''' between this form and the search forms.
''' </summary>
Public Class frm_Plano_Contas_Configuracao

    ''' <summary>
    ''' Holds the record currently shown. Localizar leaves it open on that row so Gravar can update
    ''' it in place, and FormClosed closes it.
    ''' </summary>
    Private TbConfiguracao As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled during Load. Controla_Botoes, Relatorio and
    ''' FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so it must be open before
    ''' any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Snapshots of the screen values taken by Carrega_Vetor_Dados_Tela. A length of 1 means no
    ''' snapshot yet; Controla_Botoes(1) resets both arrays to that state.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "Configurações Formulários"
    ''' <summary>
    ''' Builds a permission query for this form name and the current user, opens it into
    ''' TbPermissoes and adds " - SOMENTE LEITURA" to the form title when the user has none of the
    ''' insert, delete or change rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                '///////////////////////////////////////////
                'Carrega Permissões do Usupario Solicitado
                Dim Ds_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
                        "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                ' Abrir_RecordSet receives the calling method's name and the form name along with
                ' the SQL. The SQL text is blanked straight afterwards.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_Sql)
                Ds_Sql = String.Empty

                ' The check reads only the first row returned. The title changes only when all
                ' three flags are False; any single True right leaves it as it is.
                If .Fields("X_INCLUIR").Value = False And
                       .Fields("X_EXCLUIR").Value = False And
                       .Fields("X_ALTERAR").Value = False Then

                    Text = Text & " - SOMENTE LEITURA"
                End If


            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Attaches the main form's shared image list to the toolbar and gives each button its picture
    ''' by fixed index. Indexes 0 to 9 follow button order, and the history button uses index 96.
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
            '-------------------------------------------------------------------------
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the screen for a mode. Novo, Cancelar and an empty lookup pass Comando 1, Alterar
    ''' passes 3, and a successful Localizar passes 4. Each button's state comes from the permission
    ''' flags, and in mode 4 the change snapshot is also taken.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            With TbPermissoes

                'Caso o usuario não tenha Acesso a inclusão,alteração e exclusão ao formulário.
                If .Fields("X_INCLUIR").Value = False And
                        .Fields("X_EXCLUIR").Value = False And
                        .Fields("X_ALTERAR").Value = False Then

                    ' This read-only branch wins whatever Comando was passed. For such users the
                    ' mode-4 snapshot and history write below never run.
                    Call Habilita_Campo(2, Me)

                    'Botoes
                    btn_Novo.Enabled = False 'não pode criar registros
                    btn_Salvar.Enabled = False 'não pode salvar registros
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False

                Else


                    ' Only 1, 3 and 4 are handled. Any other value changes nothing apart from the
                    ' status text.
                    Select Case Comando
                        '-------------------------------------------------------------------------------
                        'Controla Menu para Modo Inclusäo
                        Case 1

                            ' With insert rights, delete is enabled even on an unsaved record.
                            ' Excluir then acts as "discard this new entry" and asks "Cancelar
                            ' Cadastro?" instead of deleting.
                            If .Fields("X_INCLUIR").Value = True Then
                                Call Habilita_Campo(1, Me)
                                btn_Salvar.Enabled = True 'Pode Salvar
                                btn_Excluir.Enabled = True 'Pode Excluir
                            Else
                                Call Habilita_Campo(2, Me)
                                btn_Salvar.Enabled = False   'Não Pode Salvar
                                btn_Excluir.Enabled = False 'Não Pode Excluir
                            End If

                            ' Dropping both snapshots here means that the first load after a new
                            ' entry compares against nothing. Without this, a change log could
                            ' pair values from two different records.
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)

                            'Botões
                            btn_Novo.Enabled = False      'Não Pode Criar Novo
                            btn_Editar.Enabled = False    'Não Pode Editar
                            btn_Cancelar.Enabled = True  'Pode Cancelar

                            'Limpa Erros
                            frm_Principal.ErrorProvider.Clear()

                            '-------------------------------------------------------------------------------
                            'Controla Menu para Modo Alteração
                        Case 3

                            'Caso o usuário possa alterar os registros.
                            If .Fields("X_ALTERAR").Value = True Then

                                Call Habilita_Campo(1, Me)
                                btn_Salvar.Enabled = True    'Pode Salvar
                                btn_Editar.Enabled = False  'Não Pode Editar

                                ' Delete in change mode depends only on X_EXCLUIR, independent of
                                ' the change right already checked above.
                                If .Fields("X_EXCLUIR").Value = True Then   'Caso o usuario possa excluir registros.
                                    btn_Excluir.Enabled = True    'Pode Excluir
                                Else
                                    btn_Excluir.Enabled = False    'Não Pode Excluir
                                End If

                                btn_Cancelar.Enabled = True    'Pode Cancelar
                            End If
                            '--------------------------------------------------------------------------------
                            'Controla Menu para Modo Edição
                        Case 4

                            'Reseta Campos
                            Call Habilita_Campo(2, Me)

                            'Caso o usuário possa incluir novos registros.
                            If .Fields("X_INCLUIR").Value = True Then
                                btn_Novo.Enabled = True
                            Else
                                btn_Novo.Enabled = False
                            End If

                            btn_Salvar.Enabled = False   'Não Pode Salvar

                            'Caso o usuário possa alterar os dados do registro.
                            If .Fields("X_ALTERAR").Value = True Then
                                btn_Editar.Enabled = True 'Pode Editar
                            Else
                                btn_Editar.Enabled = False   'Não Pode Editar
                            End If

                            btn_Excluir.Enabled = False   'Não Pode Excluir
                            btn_Cancelar.Enabled = False 'Não Pode Cancelar

                            'Limpa Erros
                            frm_Principal.ErrorProvider.Clear()

                            ' Captures what Localizar has just put on screen, so the values after
                            ' a save can be compared with those from the previous load.
                            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            ' History is written only when an earlier snapshot exists. For
                            ' example: open record 7 (Anterior has length 1, so nothing is
                            ' logged), edit and save, and Localizar calls this again with Anterior
                            ' holding the values before the edit.
                            If Vetor_Dados_Anterior.Length > 1 Then

                                ' Grava_Vetor_Dados_Tela receives the table name, the record id
                                ' from lbl_Cod, and the new and old values.
                                Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO",
                                                        lbl_Cod.Text, Vetor_Dados_Atual,
                                                        Vetor_Dados_Anterior)

                            End If

                            ' The current screen becomes the baseline for the next reload of this
                            ' record.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual

                    End Select
                End If
            End With

            ' The status text is reset only on normal completion; on an exception the "Aguarde"
            ' message stays.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------------------------------------------
#End Region

#Region "Procedimentos Configuração"

    ''' <summary>
    ''' Prints the configuration. An unsaved new record is saved first, and printing stops if it
    ''' still has no id. A stored record in edit state (btn_Editar disabled) with the change right
    ''' gets a "save first?" prompt. Then the print-settings window opens, followed by the report.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' A non-numeric lbl_Cod means the record was never stored, so there is nothing for the
            ' report filter to match until Gravar succeeds.
            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0) 'Manda gravar 

                ' Gravar exits early on a validation failure or a duplicate company. lbl_Cod then
                ' stays non-numeric and the report is abandoned.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else

                'Permissão para Alterar.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    ' btn_Editar is disabled while a record is being edited or created, so this
                    ' detects unsaved changes.
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                                  My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Call Gravar(0) 'Manda gravar 

                        End If
                    End If

                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-settings window is opened before the report filter and the report call
            ' below.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            'Chama Tela de Configurações da Impressão.

            Ds_Formula_Relatorio = "{SEL_CONTABIL_PLANO_CONTAS_CONFIGURACAO.CD_EMPRESA} = " & lbl_Cod.Text
            ' Ds_Formula_Relatorio, set just above from lbl_Cod, filters the report.
            Call Centra_Relatorio("rel_Plano_Contas_Configuração.lay", "RELAÇÃO DE CONFIGURAÇÃO CADASTRADAS.",
                                  "Relatório de Configurações Cadastradas", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters change mode. The btn_Editar guard makes the keyboard shortcut follow the same
    ''' permission and mode rules as the button.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            ' Focus is moved only when the field is enabled, because Focus on a disabled control
            ' would not land there.
            If txt_Classificacao_Cliente.Enabled Then
                txt_Classificacao_Cliente.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Undoes the current edit. A stored record is reloaded from the database, and a new entry is
    ''' cleared back to an empty new form.
    ''' </summary>
    Private Sub Cancelar()

        Try

            'Caso seja possivel converter o campo para inteiro então o usuário esta cancelando uma alteração.
            If IsNumeric(lbl_Cod.Text) Then

                'Recarrega o Registro Anterior (Alterar).
                Codigo_Pesquisado = lbl_Cod.Text
                ' Localizar reads Codigo_Pesquisado set just above and resets it to 0 once the
                ' query is built.
                Call Localizar()

            Else

                'Caso contrário, o usuário esta cancelando uma inclusão.

                Call Type_Cast(Me)
                ' Returns to mode 1, which also discards both change snapshots.
                Call Controla_Botoes(1)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the stored record after confirmation, or discards an unsaved new entry after
    ''' confirmation, then leaves an empty new form. The btn_Excluir guard applies the same rules as
    ''' the button.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' The default button is the second one (No), so pressing Enter does not delete by
                ' accident.
                If MsgBox("Confirma Exclusão da Configuração : " & txt_Classificacao_Cliente.Text & "?",
                          MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Loading_Inicia(False) is called once deletion is confirmed, just before
                ' Deleta_Dados.
                Call Loading_Inicia(False)

                'Deleta Registro Selecionado
                Call Deleta_Dados("TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO",
                                  "(CD_ID = " & lbl_Cod.Text & ")")
            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' Comando 2 skips the "save?" prompt that Comando 0 would show. It also closes
            ' TbConfiguracao so the next Gravar reopens it instead of reusing a recordset
            ' positioned on the deleted row.
            Call Novo(2) 'Novo (2) Não gravar enquanto exclui.

            If txt_Classificacao_Cliente.Enabled Then
                txt_Classificacao_Cliente.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates, then inserts or updates through TbConfiguracao, then reloads the row. Every field
    ''' problem is marked on the shared ErrorProvider before any decision, so all missing fields
    ''' show at once. Gravar stops at the first blocking condition: save disabled, duplicate
    ''' company, or pending errors.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' Save is off in view mode and for users without rights, so keyboard saves and calls
            ' from Relatorio, Novo and FormClosing do nothing in those states.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a Tab that the DoEvents call below lets run. Focus leaves the current field,
            ' so its Validating handler (for example the company lookup) can flag an error before
            ' the checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the two classification fields and the company code are required. The foreign
            ' classifications and the account codes may stay blank.
            If Trim(txt_Classificacao_Cliente.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao_Cliente, "Classificação do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Classificacao_Fornecedor.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao_Fornecedor, "Classificação do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


            If IsNumeric(txt_Empresa.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Procura Configuração da Empresa na Tabela
            If IsNumeric(lbl_Cod.Text) = False Then
                ' The duplicate check runs only for new records, so one company cannot get a
                ' second configuration. The AndAlso keeps Busca_Count from receiving a non-numeric
                ' code.
                If IsNumeric(txt_Empresa.Text) AndAlso Busca_Count("TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO", "CD_EMPRESA = " & txt_Empresa.Text) > 0 Then
                    MsgBox("Já Existe uma Configuração para a Empresa Digitada.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    ' When a configuration already exists, the form reloads through Localizar and
                    ' the typed values are discarded without saving.
                    Call Localizar()
                    Exit Sub
                End If
            End If

            ' This single check collects the errors set above and by earlier Validating handlers.
            ' Focus goes to the first flagged field and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConfiguracao
                ' Reached for new entries after Novo(2) or an empty lookup closed the recordset.
                ' An updatable recordset is opened with a filter on CD_EMPRESA = 0 only so AddNew
                ' has a target. Open passes no connection, so it relies on the ActiveConnection
                ' set in Load.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim Ds_Sql As String = "SELECT * FROM DBO.TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO WHERE (CD_EMPRESA = 0)"
                    .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Ds_Sql = String.Empty
                End If

                ' For a stored record no AddNew happens, and the fields below overwrite the row
                ' Localizar left current.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    ' The creating user is written only on insert. CD_USUARIOAT is refreshed on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("DS_CLASSIFICACAO_CLIENTE").Value = txt_Classificacao_Cliente.Text
                .Fields("DS_CLASSIFICACAO_FORNECEDOR").Value = txt_Classificacao_Fornecedor.Text
                .Fields("DS_CLASSIFICACAO_EXTERIOR").Value = txt_Classificacao_Exterior.Text
                .Fields("DS_CLASSIFICACAO_FORNECEDOR_EXTERIOR").Value = txt_Classificacao_Fornecedor_Exterior.Text
                ' The update time comes from Busca_DataHora_Servidor instead of the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Each account code is stored only when numeric, otherwise NULL. For example,
                ' "1050" is written as given, while a blank field or "10-50" becomes NULL.
                If IsNumeric(txt_Conta_Inicial_Cliente.Text) Then
                    .Fields("CD_CONTA_CTB_CLIENTE_INICIAL").Value = txt_Conta_Inicial_Cliente.Text
                Else
                    .Fields("CD_CONTA_CTB_CLIENTE_INICIAL").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Conta_Inicial_Fornecedor.Text) Then
                    .Fields("CD_CONTA_CTB_FORNECEDOR_INICIAL").Value = txt_Conta_Inicial_Fornecedor.Text
                Else
                    .Fields("CD_CONTA_CTB_FORNECEDOR_INICIAL").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Conta_Final_Cliente.Text) Then
                    .Fields("CD_CONTA_CTB_CLIENTE_FINAL").Value = txt_Conta_Final_Cliente.Text
                Else
                    .Fields("CD_CONTA_CTB_CLIENTE_FINAL").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Conta_Final_Fornecedor.Text) Then
                    .Fields("CD_CONTA_CTB_FORNECEDOR_FINAL").Value = txt_Conta_Final_Fornecedor.Text
                Else
                    .Fields("CD_CONTA_CTB_FORNECEDOR_FINAL").Value = System.DBNull.Value
                End If
                ' Commits the row. If this throws, the Catch cancels the pending change.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Seta Código Inserido nas Labels
            If IsNumeric(lbl_Cod.Text) = False Then
                ' After an insert, the new id comes from Busca_Identity on the table, so lbl_Cod
                ' turns numeric and later saves update the record instead of inserting it.
                lbl_Cod.Text = Busca_Identity("DBO.TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO")
            End If

            ' The reload brings back the database-side values (dates, login names, company name)
            ' and takes the mode-4 snapshot that may write change history.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Discards the pending edit when the recordset is open (State 1) and positioned on a
            ' row, so a failed Update does not leave the next save working on half-written fields.
            If TbConfiguracao.State = 1 AndAlso Not TbConfiguracao.BOF AndAlso Not TbConfiguracao.EOF Then TbConfiguracao.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads one configuration. Codigo_Pesquisado picks the row by id when above 0, otherwise the
    ''' current Codigo_Empresa picks it. No row leaves an empty new form (mode 1). A found row fills
    ''' the controls and switches to mode 4, and the recordset stays open on it for Gravar.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' Type_Cast(Me) runs before any value is loaded. Fields that are NULL below are
            ' skipped, so those controls keep whatever it set.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            'VIEW DE CONTAS
            With TbConfiguracao

                'Fechar Conexão
                If .State = 1 Then .Close()

                'Abre Configuração
                Dim Ds_Sql As String = "SELECT * FROM DBO.SEL_CONTABIL_PLANO_CONTAS_CONFIGURACAO "
                ' For example, Codigo_Pesquisado = 12 gives "... WHERE (CD_ID = 12)". With 0, the
                ' filter becomes CD_EMPRESA equal to the logged-in company's code.
                If Codigo_Pesquisado > 0 Then
                    Ds_Sql &= "WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                Else
                    Ds_Sql &= "WHERE (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If
                .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Resetting to 0 makes the next call with no explicit request fall back to the
                ' company lookup instead of repeating this id.
                Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                ' Nothing found: the recordset is closed so Gravar opens a fresh one for AddNew,
                ' and the form is set up for a new entry.
                If .EOF Then
                    .Close()
                    Call Controla_Botoes(1)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' Each control is filled only when the field holds the expected type (number,
                ' non-null text or date), so NULL columns never reach a Text property.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value

                If Not IsDBNull(.Fields("DS_CLASSIFICACAO_CLIENTE").Value) Then txt_Classificacao_Cliente.Text = .Fields("DS_CLASSIFICACAO_CLIENTE").Value
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO_FORNECEDOR").Value) Then txt_Classificacao_Fornecedor.Text = .Fields("DS_CLASSIFICACAO_FORNECEDOR").Value

                If Not IsDBNull(.Fields("DS_CLASSIFICACAO_EXTERIOR").Value) Then txt_Classificacao_Exterior.Text = .Fields("DS_CLASSIFICACAO_EXTERIOR").Value
                If Not IsDBNull(.Fields("DS_CLASSIFICACAO_FORNECEDOR_EXTERIOR").Value) Then txt_Classificacao_Fornecedor_Exterior.Text = .Fields("DS_CLASSIFICACAO_FORNECEDOR_EXTERIOR").Value

                If IsNumeric(.Fields("CD_CONTA_CTB_CLIENTE_INICIAL").Value) Then txt_Conta_Inicial_Cliente.Text = .Fields("CD_CONTA_CTB_CLIENTE_INICIAL").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_FORNECEDOR_INICIAL").Value) Then txt_Conta_Inicial_Fornecedor.Text = .Fields("CD_CONTA_CTB_FORNECEDOR_INICIAL").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_CLIENTE_FINAL").Value) Then txt_Conta_Final_Cliente.Text = .Fields("CD_CONTA_CTB_CLIENTE_FINAL").Value
                If IsNumeric(.Fields("CD_CONTA_CTB_FORNECEDOR_FINAL").Value) Then txt_Conta_Final_Fornecedor.Text = .Fields("CD_CONTA_CTB_FORNECEDOR_FINAL").Value


                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'Relacionamentos
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

            End With

            ' Switches to view mode and takes the change snapshot described in Controla_Botoes.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the screen for a new entry. Comando 0 is the interactive path: it needs btn_Novo
    ''' enabled and offers to save when in edit state. Comando 2 comes from Excluir: it skips the
    ''' prompt and closes the recordset. Both end with Type_Cast and mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' btn_Editar is disabled only while editing or creating, so only then can there be
                ' unsaved work to offer saving.
                If btn_Editar.Enabled = False Then

                    'Pergunta se Deseja Salvar Antes de Criar Novo.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If

                End If
            End If

            'Caso Feche o Recordset se esteja aberto e o Comando seja de Exclusáo.
            If Comando = 2 Then
                ' State 1 means open. Closing makes the next Gravar open a fresh recordset instead
                ' of touching the row just deleted.
                If TbConfiguracao.State = 1 Then TbConfiguracao.Close()
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Form_Methods()"
    ''' <summary>
    ''' Releases both recordsets when the form closes. Each is closed only when open (State 1),
    ''' because Close on a closed recordset raises an error. Libera_Form(Me) is called last.
    ''' </summary>
    Private Sub frm_Plano_Contas_Configuracao_FormClosed(ByVal sender As Object,
                                        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                        Handles Me.FormClosed
        Try

            If TbConfiguracao.State = 1 Then TbConfiguracao.Close()
            TbConfiguracao = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Asks about unsaved work when the user has the change right and the form is in edit state
    ''' (btn_Editar disabled). Cancel keeps the form open, Yes saves, No discards. Then any error
    ''' left on the ErrorProvider blocks the close.
    ''' </summary>
    Private Sub frm_Plano_Contas_Configuracao_FormClosing(ByVal sender As Object,
                                        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                        Handles Me.FormClosing
        Try

            'Caso o Objeto possa ser alterado, confirmar gravação ao sair
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) _
                                     & "Salvar Registro?", MsgBoxStyle.YesNoCancel + _
                                     MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3,
                                     My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Exit Sub here skips the error check below, so the form stays open
                            ' with e.Cancel already True.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' If Gravar stops on validation, its errors stay on the provider, and
                            ' the check below cancels the close so the user can fix them.
                            Call Gravar(0)
                        Case MsgBoxResult.No

                            'Limpa Mensagens
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed immediately
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select

                End If

                ' Runs whether or not a prompt was shown. For example, after "No" the errors were
                ' cleared, so the result is False and the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for every action. The toolbar buttons send these same keys, so mouse and
    ''' keyboard follow one path. Shift combinations are ignored, and each branch exits after its
    ''' action so one keystroke triggers at most one command.
    ''' </summary>
    Private Sub frm_Plano_Contas_Configuracao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            'Caso o Usuario Peça Inclusão de Registro
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                ' After a new entry, focus goes to the first classification field when it is
                ' enabled.
                If txt_Classificacao_Cliente.Enabled Then txt_Classificacao_Cliente.Focus()
                Exit Sub
            End If

            'Caso o Usuario Peça Gravação de Registro
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            'Caso o Usuario peça Impressão do registro
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            'Caso o usuário peça para alterar o registro
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            'Caso o usuário peça para excluir o registro
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            'Caso o usuário cancele a inclusão/alteração de algum registro.
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the first field before Cancelar, and only when that field is
                ' enabled.
                If txt_Classificacao_Cliente.Enabled Then txt_Classificacao_Cliente.Focus()
                Call Cancelar()
                Exit Sub
            End If

            'Caso o usuário queira ver a Informação da Tabela.
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table name and the view name to Informacao_Tabelas.
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_PLANO_CONTAS_CONFIGURACAO", "SEL_CONTABIL_PLANO_CONTAS_CONFIGURACAO")
                Exit Sub
            End If

            'Caso o Usuário queria Sair
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing raises FormClosing, which may still cancel the close over unsaved or
                ' invalid data.
                Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every keypress on the form goes through Enter_Tab(Me, e).
    ''' </summary>
    Private Sub frm_Plano_Contas_Configuracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Permissions load first because Novo and Localizar reach Controla_Botoes,
    ''' which reads them. The recordset gets its connection before Localizar, whose Open passes
    ''' none. The final Localizar shows the company's existing configuration, or leaves the new form
    ''' when none exists.
    ''' </summary>
    Private Sub frm_Plano_Contas_Configuracao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Me.bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbConfiguracao
                ' A client-side cursor is set before the first Open, as ADO requires, so that
                ' RecordCount and the cursor settings apply to every later query.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
            Call Localizar()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Barra Menu_Botões"
    ''' <summary>
    ''' The focus handlers pass each field's hint text to ComFocus and call SemFocus on leave. The
    ''' company field alone passes 1 to ComFocus; every other field passes 0.
    ''' </summary>
    Private Sub txt_Classificacao_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Cliente.GotFocus
        Call ComFocus(Me, txt_Classificacao_Cliente, "Classificação para Clientes.", 0)
    End Sub
    Private Sub txt_Classificacao_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Cliente.LostFocus
        Call SemFocus(Me, txt_Classificacao_Cliente, 1)
    End Sub
    Private Sub txt_Classificacao_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao_Cliente.KeyPress
        ' Every key typed in the client classification field is passed through Letras, and the
        ' character it returns is what reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Classificacao_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Classificacao_Fornecedor, "Classificação para Fornecedores.", 0)
    End Sub
    Private Sub txt_Classificacao_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Classificacao_Fornecedor, 1)
    End Sub
    '------------------------------------------------------------------------------------
    Private Sub txt_Classificacao_Exterior_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Exterior.GotFocus
        Call ComFocus(Me, txt_Classificacao_Exterior, "Classificação para Cliente Exterior.", 0)
    End Sub
    Private Sub txt_Classificacao_Exterior_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Exterior.LostFocus
        Call SemFocus(Me, txt_Classificacao_Exterior, 1)
    End Sub
    Private Sub txt_Classificacao_Fornecedor_Exterior_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Fornecedor_Exterior.GotFocus
        Call ComFocus(Me, txt_Classificacao_Fornecedor_Exterior, "Classificação para Fornecedor Exterior.", 0)
    End Sub
    Private Sub txt_Classificacao_Fornecedor_Exterior_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao_Fornecedor_Exterior.LostFocus
        Call SemFocus(Me, txt_Classificacao_Fornecedor_Exterior, 1)
    End Sub
    '------------------------------------------------------------------------------------
    Private Sub txt_Conta_Final_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Final_Cliente.GotFocus
        Call ComFocus(Me, txt_Conta_Final_Cliente, "Código da Conta Final Cliente.", 0)
    End Sub
    Private Sub txt_Conta_Final_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Final_Cliente.LostFocus
        Call SemFocus(Me, txt_Conta_Final_Cliente, 1)
    End Sub
    Private Sub txt_Conta_Inicial_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Inicial_Cliente.GotFocus
        Call ComFocus(Me, txt_Conta_Inicial_Cliente, "Código da Conta Inicial Cliente.", 0)
    End Sub
    Private Sub txt_Conta_Inicial_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Inicial_Cliente.LostFocus
        Call SemFocus(Me, txt_Conta_Inicial_Cliente, 1)
    End Sub
    Private Sub txt_Conta_Final_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Final_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Conta_Final_Fornecedor, "Código da Conta Final Fornecedor.", 0)
    End Sub
    Private Sub txt_Conta_Final_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Final_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Conta_Final_Fornecedor, 1)
    End Sub
    Private Sub txt_Conta_Inicial_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Inicial_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Conta_Inicial_Fornecedor, "Código da Conta Inicial Fornecedor.", 0)
    End Sub
    Private Sub txt_Conta_Inicial_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Inicial_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Conta_Inicial_Fornecedor, 1)
    End Sub
    ''' <summary>
    ''' Each button sends its command key, named by Busca_Descricao_Tecla and wrapped in braces as
    ''' SendKeys syntax, so the action runs through the KeyDown dispatcher with its guards.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_Classificacao_Cliente_TextChanged(sender As Object, e As EventArgs) Handles txt_Classificacao_Cliente.TextChanged

    End Sub

    ''' <summary>
    ''' Supports opening from another screen. When frm_Nome is "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado is set, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Plano_Contas_Configuracao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The key character is converted to its code, passed to Numeros, and the code returned
        ' replaces the character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try

            'Caso o Usuário queira pesquisar a Tabela
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed company code against TBL_EMPRESAS. An unknown code flags an error and keeps
    ''' focus in the field. A known one shows its name and clears the error. A non-numeric value
    ''' flags the field as required without holding focus.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' Validation is skipped when the field holds the same text as txt_DescCampo.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                ' A local recordset is used for the lookup, so TbConfiguracao's current row is
                ' never disturbed.
                Dim TbLocal As New ADODB.Recordset
                With TbLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim Ds_Sql As String = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS " &
                        "WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbLocal, Ds_Sql)
                    Ds_Sql = String.Empty

                    ' RecordCount is dependable here because the cursor is client-side, so 0 means
                    ' the code matched no company.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the field until a valid code is
                        ' entered or the field is left non-numeric.
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        ' An empty message clears the icon set by an earlier failed lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbLocal = Nothing

                End With

            Else
                ' A blank or non-numeric code clears the company name and flags the field.
                ' Validating is not cancelled, so the user can still leave the field, and Gravar
                ' will refuse to save.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try

            ' frm_Nome tells the company search form which screen opened it.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Class_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Class_Cliente.Click
        Try

            ' A distinct frm_Nome value marks this lookup as the client one when the shared
            ' account search form opens. The supplier button sets its own value.
            frm_Nome = "frm_Plano_Contas_Configuracao_Conta_Cliente"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Class_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Class_Fornecedor.Click
        Try

            frm_Nome = "frm_Plano_Contas_Configuracao_Conta_Fornecedor"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History is offered only for stored records, whose numeric id is in lbl_Cod.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub
End Class
