''' <summary>
''' Maintains the list of services authorized for one attendance type, whose code and description
''' are copied from the open frm_Tipo_Atendimento into the header fields and then filter every query
''' by CD_TIPO_ATENDIMENTO. Load reads the user's permissions, connects the ADO recordsets, fills
''' the item grid and starts a blank entry through Novo(0). Toolbar buttons only send the configured
''' shortcut keys, and the form's KeyDown handler routes each key to Novo, Gravar, Alterar, Excluir,
''' Cancelar, Relatorio or Close, so mouse and keyboard share one path. Controla_Botoes sets button
''' and field state from the TbPermissoes flags and snapshots the screen after each load or save.
''' Gravar writes through TbServicos_Autorizados and then reloads the row through Localizar, which
''' reads and clears the shared Codigo_Pesquisado.
''' </summary>
Public Class frm_Tipo_Atendimento_Servicos_Autorizados

    ''' <summary>
    ''' Holds the record being shown or saved. Localizar opens it on the view for one CD_ID, and
    ''' Gravar opens it on an empty table query when it is closed. Novo(2) and FormClosed close it.
    ''' Gravar's AddNew and Update both go through it, so whichever query opened it decides whether
    ''' a save inserts or updates.
    ''' </summary>
    Private TbServicos_Autorizados As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields are
    ''' read by Controla_Botoes, Relatorio and FormClosing, so it must be open on a current row
    ''' before any of those run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item. Excluir decrements it after a delete, and
    ''' Carrega_Grid_Itens reselects that row whenever it is above 0.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Set by Carrega_Configuracoes_Filial. It becomes 2 when the branch row exists but its value
    ''' is not numeric, and it stays 0 when no branch row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Screen snapshots taken by Carrega_Vetor_Dados_Tela. Controla_Botoes(1) shrinks both back to
    ''' one element, so the Length &gt; 1 test in Controla_Botoes(4) skips change logging until a
    ''' loaded record has been snapshotted once.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

#Region "Menu"

    ''' <summary>
    ''' Opens the permission view for this form's Name and the current user into TbPermissoes. It
    ''' appends " - SOMENTE LEITURA" to the caption when the insert, delete and alter flags are all
    ''' False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Tsql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing,
                               TbPermissoes, Tsql)
                Tsql = String.Empty
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text += " - SOMENTE LEITURA"
                End If

            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Assigns images from the shared frm_Principal.img_Menus list by fixed index. An index outside
    ''' that list throws, Trata_Erros reports it, and the buttons after the failing one keep no
    ''' image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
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
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the state: 1 for a new record, 3 for editing, 4 after a save or reload. Any
    ''' other value only updates the status text. Field enabling goes through Habilita_Campo, and
    ''' the rest of the form relies on btn_Editar being disabled to mean "editing or new, possibly
    ''' unsaved".
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When all three permission flags are False, the form is held read-only whatever
            ' Comando asks. btn_Cancelar is left as it was in that case.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando

                    ' A user without insert rights still reaches this branch, but fields stay
                    ' locked and Salvar stays off.
                    Case 1 '**** Novo Registro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element makes the first Case 4 after a
                        ' new record record a baseline without logging. For example, Novo leaves
                        ' Length 1, the save's Localizar calls Case 4, nothing is logged, and
                        ' Anterior becomes the loaded screen. A later edit then saves with
                        ' Anterior.Length > 1, so the differences are logged.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled Then
                            txt_Produto.Focus()
                        End If

                        Call Formata_Campos()

                        ' Limpa ErrorProvider
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes here, so the form stays in its read state.
                    Case 3 '**** Editar Registro

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Used by Localizar after every load, including the reload that Gravar and
                    ' Cancelar trigger. The snapshot below must be taken after the fields are
                    ' filled.
                    Case 4 '**** Gravar Registro ou Cancelar alteração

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

                        ' Limpa ErrorProvider
                        frm_Principal.ErrorProvider.Clear()

                        ' Grava_Vetor_Dados_Tela receives the current and previous snapshots with
                        ' this table name and lbl_ID as the key. The current snapshot then becomes
                        ' the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS", lbl_ID.Text,
                                                   Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' Reached only when no exception was raised above; otherwise Trata_Erros reports the
            ' error and the previous status text stays.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' An unsaved new record is saved first, and the report is cancelled if that save did not
    ''' produce a numeric lbl_ID. An existing record still being edited (alter rights with Editar
    ''' disabled) gets an optional save prompt. The report formula then filters on the attendance
    ''' type in ed_Entidade.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' VERIFICA SE TEM DADOS PARA SEREM SALVOS
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question +
                              MsgBoxStyle.YesNo, My.Application.Info.Title) =
                             MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Val reads the leading number, so ed_Entidade "12" gives "... CD_TIPO_ATENDIMENTO} =
            ' 12", and a non-numeric text gives 0.
            Ds_Formula_Relatorio = "{SEL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS.CD_TIPO_ATENDIMENTO} = " & CLng(Val(ed_Entidade.Text))
            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.",
                                 "Relatório de Dependentes", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guard on btn_Editar.Enabled makes the keyboard shortcut follow the same state as the
    ''' toolbar button, so editing starts only from the saved, read state.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database through Localizar, which discards unsaved
    ''' screen edits and returns to state 4. An unsaved entry is reset through Type_Cast and put
    ''' back into new-record state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved item is deleted by attendance type and CD_ITEM after a confirmation whose default
    ''' button is No, and the remaining items are then renumbered. An unsaved entry only asks
    ''' whether to abandon it. Both paths reload the grid and start a fresh entry through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' EXCLUIR ITEM FILHO
            If IsNumeric(lbl_ID.Text) Then ' EXCLUIR ITEM FILHO
                If MsgBox("Confirma Exclusão do Dependente : " & txt_Produto.Text & "?",
                          MsgBoxStyle.Question +
                          MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                         MsgBoxResult.No Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    ' Exclui somente o detalhamento do processo
                    Call Deleta_Dados("TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS",
                                     "(CD_TIPO_ATENDIMENTO = " & CLng(Val(ed_Entidade.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")

                    ' Moves the grid selection to the row above the deleted one. For example,
                    ' deleting the item at index 3 selects index 2 after the reload, while a
                    ' result of 0 or less leaves the grid's default selection.
                    Linha_Atual = Linha_Atual - 1
                    Call Atualiza_Item()

                End If
            Else ' EXCLUIR TUDO
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question +
                          MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                         MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Totais_Itens()

            ' Comando 2 closes TbServicos_Autorizados, so the next Gravar opens a fresh empty
            ' recordset instead of updating through the row just deleted.
            Call Novo(2)

            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates, rejects a duplicate service for a new item, writes through
    ''' TbServicos_Autorizados, then reloads the saved row so the screen and button state reflect
    ''' the database. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a TAB to move focus off the current field. The DoEvents below lets it be
            ' processed, so that field's Validating can run before the error checks.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Verifica Campos NOT NULL
            If Not IsNumeric(txt_Produto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto,
                                          "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Verifica se Existe Emissão validada
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for new items. Busca_Campo_Tabela returns a non-empty
            ' CD_SERVICO when this attendance type already has the service; for example, type 5
            ' already holding service 120 stops the save before anything is written.
            If Not IsNumeric(lbl_ID.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço já está Configurado."
                Application.DoEvents()

                Dim Serv As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Name, "CD_SERVICO",
                                                         "TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS", "CD_TIPO_ATENDIMENTO = " & CLng(Val(ed_Entidade.Text)) &
                                                         " AND CD_SERVICO = " & CLng(Val(txt_Produto.Text)), "", "")
                If Serv <> "" Then
                    MsgBox("Serviço já Configurado para a Entidade Atual!", MsgBoxStyle.Exclamation,
                           My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim TSQL As String

            With TbServicos_Autorizados
                ' State 0 is adStateClosed. Opening with CD_ID = 0 gives an updatable recordset
                ' used for AddNew. When the recordset is already open, it is the one Localizar
                ' opened on the shown record, so Update changes that row.
                If .State = 0 Then
                    TSQL = "SELECT * FROM DBO.TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS WHERE (CD_ID = 0)"
                    .Open(TSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    TSQL = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    ' CD_USUARIO is written only on insert, while CD_USUARIOAT is refreshed on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    ' The new item's number comes from Busca_MaxItem over CD_ITEM for the current
                    ' attendance type only. It is written to ed_Item so the field assignment below
                    ' stores it.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM",
                                                 "TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS",
                                                 "CD_TIPO_ATENDIMENTO = " & CLng(Val(ed_Entidade.Text)))
                End If

                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_TIPO_ATENDIMENTO").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_SERVICO").Value = txt_Produto.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then

                ' After an insert, the new CD_ID is read with Busca_Identity. Both branches then
                ' reload through Localizar, so dates, logins and button state come from the
                ' database view.
                lbl_ID.Text = Busca_Identity("TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS")

                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When that setting is on, sends the new-record key, which KeyDown routes to Novo(0)
            ' to start the next item right away.
            If Variaveis.X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. Pending field changes on a positioned row are discarded so a
            ' failed save does not carry into the next Update.
            If TbServicos_Autorizados.State = 1 AndAlso Not TbServicos_Autorizados.BOF AndAlso Not TbServicos_Autorizados.EOF Then TbServicos_Autorizados.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the record whose CD_ID is in the shared Codigo_Pesquisado, set by Gravar, Cancelar,
    ''' the grid double-click or the calling form. A value of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Se não tem nada para Buscar, sai.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Tsql As String
            With TbServicos_Autorizados
                If .State = 1 Then .Close()
                Tsql = "SELECT * FROM DBO.SEL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS WHERE (CD_ID = " & Codigo_Pesquisado &
                       ")"

                .Open(Tsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Cleared right after the query, so a later Localizar or Shown call cannot reload
                ' a stale id.
                Codigo_Pesquisado = Nothing

                Tsql = String.Empty

                ' Each field is copied only when numeric or a date, so null columns leave the
                ' values set by Type_Cast above.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If
                If IsNumeric(.Fields("CD_SERVICO").Value) Then
                    txt_Produto.Text = .Fields("CD_SERVICO").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Logins and the service description come from columns of the SEL view, which the
                ' plain table opened by Gravar does not provide.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_SERVICO").Value) Then lbl_Produto.Text = .Fields("DS_SERVICO").Value
            End With

            ' Stores the focused control's text, which txt_Produto_Validating compares against to
            ' skip a lookup when the value has not changed.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' Runs last so the snapshot taken in Controla_Botoes(4) reflects the record just
            ' loaded.
            Call Controla_Botoes(CByte(4))

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user and Load path: it respects btn_Novo and offers to save an entry still
    ''' being edited. Comando 2, from Excluir, also closes the recordset so the next save inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' Returns early with the status reset, since the status text was already changed
                ' above.
                If btn_Novo.Enabled = False Then st_Status.Text = "Pronto." : Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question +
                              MsgBoxStyle.YesNo, My.Application.Info.Title) =
                             MsgBoxResult.Yes Then Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbServicos_Autorizados.State = 1 Then TbServicos_Autorizados.Close()
            End If

            Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

    ' ------ Metodos Criados -------

#Region "Métodos Próprios do FORM"

    '*********************************************** DADOS DO CABEÇALHO

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' ed_Entidade filters every query and save in this form, so it must be filled before
            ' Carrega_Totais_Itens, as Load and Localizar both do.
            ed_Entidade.Text = frm_Tipo_Atendimento.lbl_Cod.Text
            lbl_Entidade.Text = frm_Tipo_Atendimento.txt_Tipo_Atendimento.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#Region "********************************************* DADOS DOS ITENS"

    ''' <summary>
    ''' Reloads the item grid for the current attendance type and then runs Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#End Region


#Region "Rotinas do Form"

    ''' <summary>
    ''' Only sets the status text before and after a DoEvents; no field is changed.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Loads the view rows for the current attendance type, ordered by CD_ITEM, into a new DataSet
    ''' and binds it through a new BindingSource. This replaces the grid's previous data on each
    ''' call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim DsItens As New DataSet
            Dim BsItens As New BindingSource

            Dim TSQL As String = "SELECT * FROM DBO.SEL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS WHERE (CD_TIPO_ATENDIMENTO = " & CLng(Val(ed_Entidade.Text)) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(TSQL, DsItens, "SEL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS", 0)

            BsItens.DataSource = DsItens
            BsItens.DataMember = DsItens.Tables("SEL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS").TableName
            dgv_Detalhamento.DataSource = BsItens

            ' Restores the selection to Linha_Atual after rebinding. Index 0 keeps the grid's
            ' default selection.
            If Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            ' Called at the end of the Gravar, Localizar and Excluir paths, which call
            ' Loading_Inicia earlier and finish by reloading this grid.
            Call Loading_Fim(False)

            TSQL = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM as 1..n for the current attendance type, in ascending order of the old
    ''' numbers. For example, items 1, 2, 4 left after deleting 3 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim DsItens As New ADODB.Recordset

            With DsItens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim TSQL As String

                TSQL = "SELECT * FROM DBO.TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS WHERE (CD_TIPO_ATENDIMENTO = " & CLng(Val(ed_Entidade.Text)) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing,
                               DsItens, TSQL)

                TSQL = String.Empty

                If .RecordCount > 0 Then
                    Dim I = 1
                    .MoveFirst()
                    Do While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS SET CD_ITEM = " & I & " WHERE (CD_TIPO_ATENDIMENTO = " & CLng(Val(ed_Entidade.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I = I + 1
                        .MoveNext()
                    Loop
                End If

                .Close()

            End With

            ' Libera Objeto
            DsItens = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Must run before Carrega_Grid_Itens binds data. With AutoGenerateColumns off, only the
    ''' designer columns appear, and the double-click handler relies on one of them being named
    ''' CD_ID.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' NÃO GERA COLUNAS AUTOMATICAMENTE
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-price decimal count for the current branch and company from
    ''' TBL_EMPRESAS_FILIAIS into Numero_Casas_Decimais_Vl_Unitario.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TSQL As String
            Dim dsFils As New ADODB.Recordset
            With dsFils

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                TSQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing,
                               dsFils, TSQL)

                TSQL = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(dsFils.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = dsFils.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If

                .Close()

            End With

            ' Libera Objeto
            dsFils = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Operações do Form"

#Region "Formulário"

    ''' <summary>
    ''' Closes each recordset that is still open (State 1) and drops the reference before
    ''' Libera_Form releases the form.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_Servicos_Autorizados_FormClosed(sender As Object, e As FormClosedEventArgs) _
        Handles Me.FormClosed
        Try

            If TbServicos_Autorizados.State = 1 Then TbServicos_Autorizados.Close()
            TbServicos_Autorizados = Nothing

            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            'Libera Memoria
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shift is a Boolean, so "= 0" means each shortcut fires only when Shift is not held. The
    ''' toolbar buttons reach these same branches by sending the matching key.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_Servicos_Autorizados_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles Me.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Produto.Enabled Then txt_Produto.Focus()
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
                ' Focus moves to txt_Produto before Cancelar reloads or resets the record.
                e.Handled = False
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS",
                                       "SEL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Tipo_Atendimento_Servicos_Autorizados_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a registration form with a record id, loads that record and returns before
    ''' maximizing; otherwise the form is maximized.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_Servicos_Autorizados_Shown(sender As Object, e As EventArgs) _
        Handles Me.Shown
        Try

            ' VERIFICA QUAL FORM VEIO PÓS PESQUISA
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        ' Chamado do Cadastro
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions come first because Novo(0) calls Controla_Botoes, which reads
    ''' TbPermissoes. Connections are set before any Open, headers are aligned before binding, and
    ''' ed_Entidade is filled before the grid query uses it.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_Servicos_Autorizados_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load
        Try

            ' Pega Permissões de Usuário
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            ' Pega Dicas das Bararas de Menu
            Call Dicas_BarraMenu(Me, bar_Menu)
            ' Carrega Imagens da Barra de Ferramentas
            Call Carrega_Imagens()

            ' Carrega Configurações do Form
            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()

            ' Cria Rotina que vai trocar cor de fundo do txt com Foco.
            Call Cria_TxtFoco(Me)

            TbServicos_Autorizados.ActiveConnection = CnBanco
            TbServicos_Autorizados.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbEntidades.ActiveConnection = CnBanco
            TbEntidades.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Call Novo(0)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter rights are prompted, and only while an entry is being edited (Editar
    ''' disabled). Errors still shown afterwards keep the form open through e.Cancel.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_Servicos_Autorizados_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles Me.FormClosing
        Try

            ' VERIFICA SE EXISTE ALTERAÇÃO NÃO SALVA
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to YesNoCancel (3), so the
                    ' dialog offers Yes, No and Cancel. DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore +
                              MsgBoxStyle.Question + MsgBoxStyle.OkCancel +
                              MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            ' NÃO FAZ NADA IDENTIFICA O ERRO E SAI

                            ' Limpa ErrorProvider
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões do Menu"

    ''' <summary>
    ''' Each toolbar button sends its configured key as SendKeys text from Busca_Descricao_Tecla, so
    ''' the action runs through the form's KeyDown handler with the same guards as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) _
        Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Novo) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) _
        Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Editar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) _
        Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) _
        Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) _
        Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Salvar) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) _
        Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) _
        Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) _
        Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) _
        Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Sair) + "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Stores the row's CD_ID and index before Localizar. Linha_Atual lets the next grid reload
    ''' reselect this row.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) _
        Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only for a saved record. The shared frm_Nome is set to this form's Name before the
    ''' change-log search opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) _
        Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#Region "Produto"


    Private Sub txt_Produto_GotFocus(
        sender As Object, e As EventArgs) _
        Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(
        sender As Object, e As EventArgs) _
        Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the service search, just as clicking btn_Produto does.
    ''' </summary>
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txt_Produto.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Skips the lookup when the text still equals txt_DescCampo. A numeric code is looked up in
    ''' TBL_MATERIAIS among rows with X_SERVICO = 1; for example, "120" queries CD_MATERIAL = 120.
    ''' Any other text clears the description and the error, leaving the required check to Gravar.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txt_Produto.Validating
        Try

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim dsProduto As New ADODB.Recordset

                With dsProduto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim TSQL As String = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = " & CLng(Val(txt_Produto.Text))

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing,
                                   dsProduto, TSQL)

                    TSQL = String.Empty

                    If .RecordCount = 0 Then
                        ' Caso não encontre registro.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto,
                                          "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the event keeps focus on txt_Produto until a valid service
                        ' code or a non-numeric value is entered.
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = dsProduto.Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "",
                                          ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                ' Libera Objeto.
                dsProduto = Nothing

            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "",
                                  ErrorIconAlignment.MiddleLeft)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome to this form's Name, then opens the service search with
    ''' "frm_Servicos" passed to Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) _
        Handles btn_Produto.Click

        Try

            frm_Nome = Name
            Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region


#End Region

End Class
