' Manages one freight table record in TBL_TABELA_FRETE: loading it by code, creating, editing,
' saving, deleting it with its items, printing, and opening related screens. The standard toolbar
' buttons send their shortcut keys, so the actions all meet in the form's KeyDown handler, which
' calls Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio. TbGrupo is the shared
' recordset: Localizar leaves it open on the displayed row, and Gravar either writes back through
' it or reopens it to append a new row. TbPermissoes is passed to Get_Permissao_Usuario on Load
' and must be filled before Controla_Botoes runs, because every button state comes from its
' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
Imports ADODB

Public Class frm_Tabela_Frete_PedidoWeb
    ''' <summary>
    ''' Recordset for the freight table row on screen. Localizar opens it on the view
    ''' SEL_TABELA_FRETE for the displayed code, and Gravar updates that open row when lbl_Cod holds
    ''' a code. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbGrupo As New ADODB.Recordset 'Lista Grupos
    ''' <summary>
    ''' Holds the permission row whose X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read by
    ''' Controla_Botoes, Relatorio, FormClosing and KeyDown. Reading those fields fails if the
    ''' recordset was never opened.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset 'Pesquisa Permissões para o Usuário
    ''' <summary>
    ''' Snapshot of the screen values, taken by Carrega_Vetor_Dados_Tela each time a record is shown
    ''' (Controla_Botoes case 4). A single-element array means no snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous display of the record. Once it holds more than one element, the
    ''' next display passes it to Grava_Vetor_Dados_Tela together with the new snapshot.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes on the permissions view, filtered by this form's name and the logged
    ''' user's code. If the first row denies insert, delete and update alike, it appends " - SOMENTE
    ''' LEITURA" to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Verifica Permissão Para o Usuário
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking database call.
            Application.DoEvents()

            ' A client-side cursor is set before Abrir_RecordSet so the recordset has its rows
            ' locally once opened.
            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            'INICIALIZA VARIÁVEL
            Sql = String.Empty

            ' Reads the current row with no EOF check, so an empty result for this form and user
            ' makes these field reads throw, and the Catch reports the error.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes icons by position from the main form's shared image list, so reordering that list
    ''' changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'FAZ A CARGA DOS ÍCONES UTILIZADOS PELA APLICAÇÃO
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a step of the edit cycle. The read-only case (no insert,
    ''' delete or update right) overrides every Comando. Only 1, 3 and 4 change buttons; for 2, 5 or
    ''' any other value only Formata_Campos runs. Habilita_Campo(1, Me) unlocks the fields and
    ''' Habilita_Campo(2, Me) locks them.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'ETAPAS DO COMANDO :
            '1-NOVO
            '2-GRAVAR
            '3-EDITAR
            '4-CANCELAR/LOCALIZAR
            '5-EXCLUIR

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' All three flags False means read-only, whatever Comando asks: the fields stay locked
            ' and Novo, Salvar, Editar and Excluir are all disabled.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Starting a new record. Excluir is enabled along with Salvar, so on an
                    ' unsaved record it acts as a discard (Excluir then asks "Cancelar
                    ' Cadastro?").
                    Case 1 'Habilita os Botões Para Salvar e Excluir
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element makes the next case 4 (the first
                        ' display after saving) store a baseline without calling
                        ' Grava_Vetor_Dados_Tela.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Editar disabled is the signal Novo, Relatorio, FormClosing and the
                        ' search shortcut read as "the screen is in new or edit mode and may hold
                        ' unsaved data".
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'LIMPA O PROVIDER
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode. Without X_ALTERAR nothing changes here, so the fields stay locked
                    ' and the buttons keep their previous state.
                    Case 3 'Altera os Botões Para Permitir Alterações
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Browse mode after a record is shown or the form is reset. Fields are locked,
                    ' Salvar and Excluir are off, and Novo and Editar follow the insert and update
                    ' rights.
                    Case 4 'Habilita a Opção de Novo
                        Call Habilita_Campo(2, Me) 'Bloqueia Controles                    
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        'LIMPA O PROVIDER
                        frm_Principal.ErrorProvider.Clear()

                        ' Example: after Novo, Anterior has 1 element. The first Localizar fills
                        ' Atual (length > 1) and skips the write, then copies Atual into Anterior.
                        ' After an edit, Gravar calls Localizar again, and this time both
                        ' snapshots go to Grava_Vetor_Dados_Tela with the table name and code.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_TABELA_FRETE", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Becomes the baseline for the next display of the record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            'FORMATA CAMPOS
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Before printing, a record with no code is saved first, and printing stops if the save did
    ''' not yield a code. A saved record in edit mode (X_ALTERAR and Editar disabled) asks whether
    ''' to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Gravar sets lbl_Cod only on success; a failed validation or exception leaves it
                ' non-numeric, which the next test catches.
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    'Erro ao Gravar, Então Sai Fora...
                    Exit Sub
                End If
            Else
                If TbPermissoes("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'CHAMA A TELA DE IMPRESSÃO DE RELATÓRIO PADRÃO DO SISTEMA
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is the record-selection formula, built from the code on screen,
            ' so it is only valid once lbl_Cod holds a number.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_GRUPO.CD_GRUPO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Entidade_Grupos.lay", "RELAÇÃO DE GRUPOS DE ENTIDADES CADASTRADAS.", "Relatório de Grupo de Entidades", Nothing, "", 0)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to edit mode only when Editar is enabled, i.e. a record is shown in browse mode and
    ''' the user has update rights.
    ''' </summary>
    Private Sub Alterar()
        Try
            'ROTINA PARA ALTERAR CAMPOS NA TELA

            'ESCAPA SE O BOTÃO EDITAR ESTIVER DESABILITADO
            If btn_Editar.Enabled = False Then Exit Sub

            'CONFIGURA BOTÕES
            Call Controla_Botoes(3)

            'SETA O FOCO NO PRIMEIRO CAMPO DA TELA
            If txt_TabelaFrete.Enabled = True Then txt_TabelaFrete.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, reloads it from the database and drops unsaved edits. For an unsaved
    ''' one, clears the fields and stays in new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            'ROTINA PARA CANCELAR UMA ENTRADA NO BANCO
            If IsNumeric(lbl_Cod.Text) Then
                'CARREGA CTR
                Codigo_Pesquisado = lbl_Cod.Text
                ' Localizar reads Codigo_Pesquisado, which was just set from the label, and clears
                ' it after opening the recordset.
                Call Localizar()
            Else
                'INICIALIZA CAMPOS DA TELA
                Call Type_Cast(Me)

                ' Comando 1 also resets the snapshots, so nothing is logged for a record that was
                ' never saved.
                Call Controla_Botoes(1)

            End If


        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the displayed freight table and its items after confirmation, or for an unsaved
    ''' record asks whether to discard it. Either way the form ends in new-record mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            'ROTINA PARA EXCLUIR A TABELA DE FRETE E SEUS ITENS
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric lbl_Cod means the record exists in the database; otherwise only the screen
            ' content is discarded.
            If IsNumeric(lbl_Cod.Text) Then
                'TABELA EXISTENTE - EXCLUI OS ITENS RELACIONADOS
                If MsgBox("Confirma Exclusão da Tabela de Frete : " & txt_TabelaFrete.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                'INICIA LOADING
                Call Loading_Inicia(False)

                ' Items are deleted before the header row with the same CD_FRETE, so no item row
                ' is left pointing at a removed header.
                Call Deleta_Dados("TBL_TABELA_FRETE_ITENS ", "(CD_FRETE = " & lbl_Cod.Text & ")")

                'DELETA A TABELA DE FRETE
                Call Deleta_Dados("TBL_TABELA_FRETE", "(CD_FRETE = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Novo(2) closes TbGrupo so it no longer points at the deleted row, and it skips the
            ' "Salvar Registro?" prompt that Novo(0) would show.
            Call Novo(2)

            'SETA O FOCO NO PRIMEIRO CAMPO DA TELA
            If txt_TabelaFrete.Enabled = True Then txt_TabelaFrete.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the screen into TBL_TABELA_FRETE through TbGrupo, then reloads the saved
    ''' row via Localizar. A new record (non-numeric lbl_Cod) is appended and its code fetched with
    ''' Busca_Identity. An existing one is updated in place, which relies on TbGrupo still being
    ''' open on the row Localizar loaded. Comando is not read in this method.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            'Comando = 0 - Usado para Habilitação de Botões
            'Comando = 1 - Declarado Depois de Fazer a Gravação Completa

            '**************************
            'ROTINAS A SEREM EXECUTADAS
            '**************************
            '-PROVIDER
            '-GRAVAÇÃO DAS TABELAS 
            '**************************

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moving focus with TAB fires the Validating handler of the field being edited, so its
            ' ErrorProvider state is current before the check below.
            Call SendKeys.Send("{TAB}") 'Para Forçar os Validates Quando Usar Tecla Atalho para Salvar

            'INICIA PROVIDER DE ERROS
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' An empty or whitespace-only name sets an error on the field, which the ErrorProvider
            ' check below turns into a blocked save.
            If Trim(txt_TabelaFrete.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaFrete, "Nome da Tabela de Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Any error icon on the form blocks the save, including ones set earlier by field
            ' Validating handlers, such as an unknown transporter code.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                'SETA O ERROR PROVIDER PARA RECEBER O FOCO
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            'INICIA LOADING
            Call Loading_Inicia(False)

            With TbGrupo
                ' State 0 is closed in ADO. A filter on code 0 opens TBL_TABELA_FRETE only to get
                ' its columns for AddNew. The 2, 2 arguments are adOpenDynamic and
                ' adLockPessimistic.
                If .State = 0 Then
                    'Abre Tabela
                    Dim Sql As String = "SELECT * FROM DBO.TBL_TABELA_FRETE WHERE (CD_FRETE = 0)"
                    .Open(Sql, , 2, 2)
                    'INICIALIZA VARIÁVEL
                    Sql = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    ' A new record while TbGrupo is still open on some other row (for example the
                    ' view from a previous Localizar): it is reopened on the base table so AddNew
                    ' appends there.
                    .Close()
                    'Abre Tabela
                    Dim Sql As String = "SELECT * FROM DBO.TBL_TABELA_FRETE WHERE (CD_FRETE = 0)"
                    .Open(Sql, , 2, 2)
                    'INICIALIZA VARIÁVEL
                    Sql = String.Empty
                End If

                'ADICIONA CAMPOS NOVOS
                If IsNumeric(lbl_Cod.Text) = False Then
                    ' CD_USUARIO, the creator, is set only on insert; CD_USUARIOAT and
                    ' DT_ATUALIZACAO below are refreshed on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                'Atualiza Campos
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' The timestamp comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("DS_TABELA_FRETE").Value = txt_TabelaFrete.Text
                ' A blank or non-numeric transporter code is stored as NULL rather than rejected;
                ' txt_Transportador_Validating clears the label in that case.
                If IsNumeric(txt_Transportador.Text) Then
                    .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                Else
                    .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                End If

                ' Update runs only after every field is set; on an exception the Catch cancels the
                ' pending edit.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_Cod.Text) = False Then
                ' Read after Update so the identity of the row just inserted is available.
                lbl_Cod.Text = Busca_Identity("TBL_TABELA_FRETE")
            End If

            'CHAMA ROTINA PARA EXIBIR O REGISTRO INSERIDO
            Codigo_Pesquisado = lbl_Cod.Text

            ' Reloading the row refreshes lbl_Cod, the dates and the logins, and calls
            ' Controla_Botoes(4), which takes the change snapshot.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            ' CancelUpdate needs an open recordset positioned on a row; state 1 is adStateOpen.
            ' This leaves TbGrupo clean for the next save attempt.
            If TbGrupo.State = 1 AndAlso Not TbGrupo.BOF AndAlso Not TbGrupo.EOF Then TbGrupo.CancelUpdate()
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado into the fields and leaves TbGrupo open
    ''' on it for Gravar. It exits at once when Codigo_Pesquisado is Nothing, which is how callers
    ''' such as the search shortcut end up doing nothing if no record was picked.
    ''' </summary>
    Private Sub Localizar()
        Try
            'SE NÃO HÁ REGISTRO PARA PESQUISAR, SAI FORA...
            If Codigo_Pesquisado = Nothing Then Exit Sub

            'INICIALIZA VARIÁVEIS DA TELA
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            'INICIA LOADING
            Call Loading_Inicia(False)

            With TbGrupo

                ' The recordset is reused, so any previous query is closed before reopening it on
                ' the view.
                If .State = 1 Then
                    .Close()
                End If

                'BUSCA DADOS
                Dim Sql As String = "SELECT * FROM DBO.SEL_TABELA_FRETE WHERE (CD_FRETE = " & Codigo_Pesquisado & ")"
                ' Opens the view SEL_TABELA_FRETE, which also supplies DS_TRANSPORTADOR and the
                ' DS_LOGIN / DS_LOGINAT columns. Gravar later writes back through this same
                ' recordset.
                .Open(Sql, , 2, 2)

                'REINICIALIZA VARIÁVEL
                Codigo_Pesquisado = Nothing
                'INICIALIZA VARIÁVEL
                Sql = String.Empty

                ' Each field is copied only when it holds a value, so a NULL leaves the control as
                ' Type_Cast reset it.
                If IsNumeric(.Fields("CD_FRETE").Value) Then lbl_Cod.Text = .Fields("CD_FRETE").Value
                If IsNumeric(.Fields("CD_FRETE").Value) Then txt_Codigo.Text = .Fields("CD_FRETE").Value
                If IsDBNull(.Fields("DS_TABELA_FRETE").Value) = False Then txt_TabelaFrete.Text = .Fields("DS_TABELA_FRETE").Value
                If IsDBNull(.Fields("CD_TRANSPORTADOR").Value) = False Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                ' The transporter name is guarded by the code's NULL test, not the name's own.
                If IsDBNull(.Fields("CD_TRANSPORTADOR").Value) = False Then lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'Exibe Relacionamentos
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'BUSCA DADOS DO USUÁRIO LOGADO RESPONSÁVEIS PELO CADASTRO
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                'FORMATA CAMPOS
                Call Formata_Campos()

            End With
            'SALVA O CONTEÚDO DO CAMPO ATUAL
            If Me.ActiveControl IsNot Nothing Then
                ' Recording the focused control's current text makes its Validating handler see no
                ' change, so it does not re-run the lookup for the value just loaded.
                txt_DescCampo = Me.ActiveControl.Text
            End If
            'CONFIGURA MENU PARA EDIÇÃO
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the screen for a new record. Comando 0 is the user action: it needs Novo enabled and
    ''' offers to save unsaved work. Comando 2 skips that check and prompt and closes TbGrupo
    ''' instead. Load calls it with 0 to set the initial button state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            'Comando = 0 - Pesquisa Habilita confirmação.
            'Comando = 2 - Fecha Recordset para Não Habilita confirmação.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' A disabled Novo means the user lacks insert rights or is already in new-record
                ' mode, so the request is ignored.
                If btn_Novo.Enabled = False Then Exit Sub

                'VERIFICA SE OS DADOS ANTERIORES FORAM SALVOS
                If btn_Editar.Enabled = False Then
                    ' If the save fails validation, Gravar leaves the error on screen and this
                    ' method still clears the fields below.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        'SALVA O CONTEÚDO DO REGISTRO ANTERIOR
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing TbGrupo makes the next Gravar open a fresh recordset before AddNew.
                If TbGrupo.State = 1 Then
                    TbGrupo.Close()
                End If
            End If

            'LIMPA CAMPOS DA TELA
            Call Type_Cast(Me)

            'CONFIGURA MENU PARA NOVA INCLUSÃO
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets before Libera_Form, so neither stays open after the form is gone.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'FECHA RECORDSETS
            If TbGrupo.State = 1 Then TbGrupo.Close()
            TbGrupo = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            'LIBERA FORMULÁRIO DA MEMÓRIA
            Call Libera_Form(Me)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For users with update rights, intercepts closing while the screen is in new or edit mode
    ''' (Editar disabled). Cancel keeps the form open, Yes saves, No discards. OkCancel (1) plus
    ''' AbortRetryIgnore (2) adds up to 3, the YesNoCancel value, and DefaultButton3 makes Cancel
    ''' the default.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'VERIFICA SE EXISTE DADOS A SER SALVO            
            If TbPermissoes("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            'CANCELA O FECHAMENTO DO FORMULÁRIO
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            'SALVA O CONTEÚDO DA PEQUISA
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            'FECHA FORMULÁRIO
                            If e.CloseReason = CloseReason.MdiFormClosing Then 'SE É ENVIO DE COMANDO PARA FECHAMENTO DO APLICATIVO
                                ' When the whole MDI application is closing, the form is disposed
                                ' directly rather than going through the normal close.
                                Me.Dispose()

                            End If
                    End Select
                End If
                ' After any choice, closing is cancelled while error icons remain, so a failed Yes
                ' save keeps the form open with the errors visible. The No branch cleared them
                ' first, so it does not block here.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys in Cd_Novo, Cd_Salvar and the rest. The toolbar
    ''' buttons send these same keys, so mouse and keyboard share one path. Every branch requires
    ''' Shift not pressed.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'TECLAS DE ATALHOS DE USO GERAL
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)

                'SETA O FOCO NO PRIMEIRO CAMPO DA TELA
                If txt_TabelaFrete.Enabled = True Then txt_TabelaFrete.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                'VERIFICA SE EXISTE DADOS A SER SALVO
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        'VERIFICA SE REGISTRO ANTERIOR FOI SALVO
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TABELA_FRETE", "CD_FRETE", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                'LIMPA O ERRO
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                'ESCAPA SE HOUVER ALGUM ERRO DE PREENCHIMENTO NA TELA
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome tells the shared search form which screen opened it; Localizar then
                ' loads whatever code the search left in Codigo_Pesquisado, or nothing if it is
                ' still Nothing.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Tabela_Frete_PedidoWeb", False, False)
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
                ' Focus moves first so any pending Validating runs before Cancelar reloads or
                ' clears the fields.
                If txt_TabelaFrete.Enabled Then txt_TabelaFrete.Focus()
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TABELA_FRETE", "SEL_TABELA_FRETE")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form, so it can turn Enter into moving to the next
    ''' control.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            'ENVIA O FOCO PARA O PROXIMO CONTROLE
            Call Enter_Tab(Me, e)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Set-up order matters. Permissions go first because Novo(0) at the end calls Controla_Botoes,
    ''' which reads TbPermissoes. TbGrupo's connection and client cursor must be set before Gravar
    ''' or Localizar opens it without passing a connection.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            'VERIFICA PERMISSÕES DO USUÁRIO PARA O FORMULÁRIO
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Carrega Dicas de Tecla
            Call Dicas_BarraMenu(Me, bar_Menu)

            'FAZ A CARGA DE ÍCONES
            Call Carrega_Imagens()

            'CARREGA CONFIGURAÇÕES DO FORMULÁRIO
            Call Carrega_Configuracoes_Formulario(Me)

            'Criar Variáveis de Controle de Foco
            Call Cria_TxtFoco(Me)

            'DEFINE A CONEXÃO USADA PELO RECORDSET DA TABELA DE FRETE
            TbGrupo.ActiveConnection = ConexaoBd.CnBanco
            TbGrupo.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            'SETA ESTADO INICIAL DOS BOTÕES
            Call Novo(0)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'COMPORTAMENTO DOS CAMPOS DO FORMULÁRIO
    '****************************************************************
    '---------------------DESCRIÇÃO DA TABELA DE FRETE---------------
    '****************************************************************
    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaFrete.GotFocus
        ' The help text and mode 0 go to the shared ComFocus routine for this field.
        Call ComFocus(Me, txt_TabelaFrete, "Nome do Grupo.", 0)
    End Sub
    ''' <summary>
    ''' Letras returns the character to keep, which replaces the typed one; the False argument is
    ''' passed through unchanged.
    ''' </summary>
    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaFrete.KeyPress
        '1-Permite Letras, Numeros, Ponto e Virgula
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' SemFocus is the shared counterpart of ComFocus, called when the field loses focus.
    ''' </summary>
    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TabelaFrete.LostFocus
        Call SemFocus(Me, txt_TabelaFrete, 1)
    End Sub
    ''' <summary>
    ''' Sets or clears the required-name error each time the text has changed, so Gravar's
    ''' ErrorProvider check sees the current state.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaFrete.Validating
        Try
            'CASO O VALOR DO CAMPO NÃO TENHA SIDO ALTERADO, ESCAPA DO VALIDATING...
            If txt_TabelaFrete.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_TabelaFrete.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaFrete, "O Nome do Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error icon on the field.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaFrete, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'FECHA MODELO DE CRIAÇÃO DE CAMPOS PADRÕES

    'BOTOES DE USO GERAL 
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO NOVO
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the Editar shortcut so Alterar runs through KeyDown.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO EDITAR
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the Excluir shortcut so Excluir runs through KeyDown, which keeps its enabled check.
    ''' </summary>
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO EXCLUIR
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Chamou is set before the key is sent, so it is already in place when the search runs in
    ''' KeyDown.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO PESQUISAR
            frm_Chamou = Me.Name
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the print shortcut; Relatorio may save the record before printing.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO IMPRIMIR
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the save shortcut; Gravar ignores it while Salvar is disabled.
    ''' </summary>
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO SALVAR
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the cancel shortcut; KeyDown focuses the name field before calling Cancelar.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO CANCELAR
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the help shortcut; KeyDown has no branch for Cd_Ajuda, so this form takes no action of
    ''' its own for it.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO AJUDA
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the table-information shortcut, which calls Informacao_Tabelas with the base table and
    ''' the view.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO INFORMAÇÃO DE TABELAS SENDO USADAS NO FORMULÁRIO
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the exit shortcut; closing then goes through FormClosing's unsaved-data check.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            'EXECUTA ACIONAMENTO DO BOTÃO SAIR
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this one with frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Tabela_Frete_PedidoWeb_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            'Verifica Origem do Form
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    'VERIFICA SE RETORNOU ALGUM REGISTRO...
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-history search only for a saved record; frm_Nome identifies this form to
    ''' it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    '****************************************************************
    '--------------------CODIGO-------------
    '****************************************************************
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        ' Shared focus routine with the lookup help text and mode 0.
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    ''' <summary>
    ''' Numeros takes the character code and returns the code to keep, so only what it allows ends
    ''' up in the field.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        '1-SOMENTE NÚMEROS        
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Shared lost-focus routine for the code field.
    ''' </summary>
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' Treats a typed code as a lookup: an existing CD_FRETE is loaded into the form. An unknown
    ''' one shows a message, clears the field and resets to a new record, since codes are assigned
    ''' by the database.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            'CASO O VALOR DO CAMPO NÃO TENHA SIDO ALTERADO, ESCAPA DO VALIDATING...
            If (txt_Codigo.Text = txt_DescCampo) Then Exit Sub

            'VALIDATING PADRÃO...
            'VALIDA CÓDIGO
            If IsNumeric(txt_Codigo.Text) Then
                ' A local recordset keeps TbGrupo, which Gravar relies on, untouched by the
                ' lookup.
                Dim RsConsulta As New ADODB.Recordset
                Dim Sql As String

                'PESQUISA CAMPO CÓDIGO DIGITADO
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With RsConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_FRETE FROM DBO.TBL_TABELA_FRETE WHERE (CD_FRETE = " & txt_Codigo.Text & ")"
                    'Abre RecordSet Local
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConsulta, Sql)

                    'INICIALIZA VARIÁVEL
                    Sql = String.Empty

                    ' RecordCount is reliable here because the client-side cursor has fetched all
                    ' rows.
                    If .RecordCount > 0 Then
                        'PESQUISA REGISTRO SOLICITADO
                        Codigo_Pesquisado = .Fields("CD_FRETE").Value
                        ' Loading the found record replaces whatever was on screen without asking
                        ' to save.
                        Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_TabelaFrete.Enabled Then txt_TabelaFrete.Focus()
                        txt_Codigo.Text = ""
                        ' Novo(0) still asks to save pending edits if the screen was in edit mode.
                        Call Novo(0)
                    End If

                    ' Closed on both branches before the reference is dropped.
                    .Close()
                End With

                RsConsulta = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'FECHA MODELO DE CRIAÇÃO DE CAMPOS PADRÕES

    '****************************************************************
    'COMBO Transportador
    '****************************************************************
    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        ' Shared focus routine, with mode 1 for the transporter field.
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub
    ''' <summary>
    ''' Shared lost-focus routine for the transporter field.
    ''' </summary>
    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub
    ''' <summary>
    ''' The field search key opens the transporter search by calling the button handler directly,
    ''' not through SendKeys.
    ''' </summary>
    Private Sub txt_Transportador_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            'CHAMA PESQUISA CASO TECLA PESQUISA SEJA SOLICITADA
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only characters allowed by Numeros reach the transporter code.
    ''' </summary>
    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        '1-SOMENTE NÚMEROS
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks a changed numeric code against entities flagged as transporters, plus the filial
    ''' filter from Get_Filtro_Entidade_Filial. A match fills the name label and clears the error.
    ''' No match sets the error and cancels validation, which keeps focus on the field. A
    ''' non-numeric or empty code clears the label and error, and Gravar then stores NULL.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            'CASO O VALOR DO CAMPO NÃO TENHA SIDO ALTERADO, ESCAPA DO VALIDATING...
            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            'VALIDANTING PERSONALIZADO...
            'VALIDA transportador
            If IsNumeric(txt_Transportador.Text) Then
                'PESQUISA NOME DE transportador SELECIONADO
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim RsConsulta As New ADODB.Recordset
                Dim Sql As String
                With RsConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The filial filter is appended as returned, so it must start with its own
                    ' connector (such as " AND ...") for the SQL to stay valid.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    'Abre RecordSet Local
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsConsulta, Sql)
                    'INICIALIZA VARIÁVEL
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the field until a valid
                        ' code is typed or the text is cleared.
                        e.Cancel = True
                    Else
                        lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' The local recordset is dropped after closing, so no lookup state carries over
                ' between validations.
                RsConsulta = Nothing

            Else
                lbl_Transportador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome gets the form name plus "_Transportador", which tells this lookup apart from the
    ''' form's own record search, where frm_Nome is the bare form name.
    ''' </summary>
    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            'CHAMADA DA TELA DE PESQUISA PARA FILTRO POR NOME DE TRANSPORTADOR
            frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status bar. It runs at the end of Controla_Botoes and inside Localizar, so
    ''' any field formatting added here applies after each load and mode change.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

        Catch e_erro_processar As Exception
            Call Trata_Erros(e_erro_processar.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the item-detail screen only when a saved freight table is shown, since items belong to
    ''' an existing CD_FRETE.
    ''' </summary>
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Tabela_Frete_PedidoWeb_Itens, 1)
        End If
    End Sub
End Class
