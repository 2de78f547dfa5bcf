' Maintains the list of salespeople linked to one client. The client is the one currently on
' frm_Clientes. Rows are written to TBL_ENTIDADES_VENDEDORES and read back through
' SEL_ENTIDADES_VENDEDORES, which also supplies login and salesperson names. Every toolbar button
' sends a shortcut key, so the form's KeyDown handler is the single place that dispatches to Novo,
' Gravar, Alterar, Excluir, Cancelar and Relatorio. Loading one row always goes through Localizar:
' callers put the item number in the shared Codigo_Pesquisado, and Localizar then refreshes the
' header, the grid and the buttons. Controla_Botoes reads the permission row that Load fills
' first, and it also takes the before/after screen snapshots that are sent to the change log.
' Items are numbered per client through CD_ITEM, and after a deletion they are renumbered 1..n.
Imports ADODB
Imports System.Data.OleDb
Imports MRG.Controls.UI

Public Class frm_Clientes_Vendedores

    'Variáveis de Recordset
    Dim TbClientes_VendedoresItens As New Recordset
    Dim TbClientes_Vendedores_Total As New Recordset
    ''' <summary>
    ''' One permission row for this form and the logged user, with the X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags. Controla_Botoes, Relatorio and FormClosing read its Fields directly, so
    ''' Load must fill it before Novo(0) runs.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    '
    ' variaveis de controle
    '
    Dim Linha_Atual As Integer ' variavel para gravar linha do grid que foi clicada duas vezes e atualiza após alterar
    '
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}
    '
    Private Function Get_Permissao_User_OLD() As Byte

        ' Opens the permission row filtered by this form's Name and Codigo_Usuario. When include,
        ' delete and alter are all false, it appends " - SOMENTE LEITURA" to the caption. The same
        ' all-false test puts Controla_Botoes into read-only mode.
        Try
            'Verifica Permissão de Acesso as Funções do Menu
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount and field reads available right after
                ' Abrir_RecordSet.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL_Permissoes As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL_Permissoes)
            SQL_Permissoes = String.Empty

            'Verifica Permissões
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Permissões de Acesso ao Form, se Incluir, Alterar e Excluir Não Existir Então Libera Somente Leitura
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch erro As System.Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Takes toolbar icons by fixed position from the main form's shared image list. Each index
    ''' must match that list's order: inserting an image into img_Menus shifts every icon here,
    ''' including the history button at 96.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try
            'Barra de Ícones ( Menus )
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images.Item(96)

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sets toolbar and field state for one of three moments. Comando 1 is a new record, 3 is
    ''' entering edit, and 4 follows load, save, cancel or delete. Any other value only updates the
    ''' status text. Habilita_Campo gets 1 wherever Salvar becomes enabled and 2 wherever it is
    ''' disabled. A disabled btn_Editar is what the rest of the form reads as "a record is being
    ''' typed": commands 1 and 3 disable it, and only command 4 re-enables it.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            'Controla Sensibilidade dos Botões da ToolBar dos Menus

            '1 -> Clicou Novo               Ativa todos, e Desabilita o Editar
            '3 -> Alterar                   Ativa e Desativa opções Novo
            '4 -> Salvar                    Bloqueia

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Inicia Menu Bloqueado, Ativa ao Carregar o Primeiro Registro
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Permissões de Acesso ao Form, se Incluir, Alterar e Excluir Não Existir Então Libera Somente Leitura
                ' With no include, delete or alter right, the form stays read-only whatever
                ' Comando asks for, and no snapshot is taken.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' A new blank record can be saved only with include permission. Excluir is
                    ' enabled too, so that Excluir's cancel-registration branch can be reached.
                    Case 1 ' Clicou em Novo
                        'Sensibilidade do Botão Salvar, Excluir e Cancelar
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        '
                        '' Variáveis de Controle 
                        Vetor_Dados_Atual = New String(0) {}
                        ' Clearing both snapshots here means the first command 4 after a new
                        ' record only records a baseline and logs nothing.
                        Vetor_Dados_Anterior = New String(0) {}
                        '
                        ' Sensibilidade do Botão Novo e Editar
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        'Sensibilidade para Salvar e Cancelar
                        btn_Cancelar.Enabled = True

                        If txt_Vendedor.Enabled Then
                            txt_Vendedor.Focus()
                        End If

                        Formata_Campos()
                        My.Forms.frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes, and the buttons keep the state from the
                    ' last command 4.
                    Case 3 ' Clicou em Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True 'Ativa Salvar
                            btn_Editar.Enabled = False 'Desativa Editar
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True ' Ativo Cancelar
                        End If

                    ' Returns to browse mode. Salvar, Excluir and Cancelar are off, and Novo and
                    ' Editar follow their permissions. It also takes the snapshot used for change
                    ' logging.
                    Case 4 ' Clicou em Salvar, Cancelar ou Excluir
                        Habilita_Campo(2, Me)
                        'Sensibilidade do Botão Novo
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
                        My.Forms.frm_Principal.ErrorProvider.Clear()
                        '
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me) : If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_VENDEDORES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '
                End Select
                '
            End If
            '
            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Prints the salesperson report for the current client. An unsaved record (lbl_ID not numeric)
    ''' is first saved silently. The report is abandoned when that save leaves no ID, for example
    ''' after failed validation or a duplicate salesperson.
    ''' </summary>
    Private Sub Relatorio()    'Imprimir

        'Abre Tela de Configuração e Seleção de Relatório de Impressão.

        Try
            'Verifica se o Cadastro já foi Salvo ou Possui Alterações Pendentes

            If Not IsNumeric(lbl_ID.Text) Then

                Gravar(0)

                ' Gravar assigns lbl_ID only after a successful Update, so a still non-numeric ID
                ' means nothing was stored.
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar means an edit is in progress. The user is asked to save
                    ' only in that case, and only when allowed to alter.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Configuracoes_Impressao)

            ' A record-selection formula limited to the current client. For client 15 it becomes
            ' "{SEL_ENTIDADES_VENDEDORES.CD_ENTIDADE} = 15". CLng throws when ed_Cliente is not
            ' numeric, and that reaches Trata_Erros.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_VENDEDORES.CD_ENTIDADE} = " & CLng(ed_Cliente.Text)

            Centra_Relatorio("rel_Materiais_Entidades_Especificas.lay", "ENTIDADES ESPECIFICAS.", "Relatório de Entidades Específicas de Produtos", Nothing, "", 0)

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Enters edit mode for the loaded row. The btn_Editar guard makes a shortcut key pressed in
    ''' read-only or already-editing state do nothing.
    ''' </summary>
    Private Sub Alterar()

        'Habilita Botões para Edição de Campos Visíveis e Atualiza Tela e Menus

        Try
            'Verifica Permissões de Alteração nas Variaveis Carregadas no Carrega_Permissao_User 
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            'Seta o Foco
            If txt_Vendedor.Enabled Then
                txt_Vendedor.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Discards typed changes. A saved row is reloaded from the database by its item number. An
    ''' unsaved one is cleared with Type_Cast, and a new blank record starts.
    ''' </summary>
    Private Sub Cancelar()

        'Cancela o Cadastramento Atual, Seja Registro Novo ou Existente.

        Try
            'Se o Registro não estiver Salvo, Limpa e Começa um Novo
            'Se o Registro já tiver sido Salvo Recarrega ação de Clique Duplo

            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado and resets it to 0, so it must be set right
                ' before each call.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the loaded link, or abandons an unsaved one. Both paths end by reloading the grid
    ''' and calling Novo(2), which closes the item recordset so the next save reopens it on the
    ''' table.
    ''' </summary>
    Private Sub Excluir()

        Try
            'Botão Delete

            If btn_Excluir.Enabled = False Then Exit Sub

            'Verifica Ação a Ser Executada, Excluir Cadastro ou Cancelar Cadastramento Atual

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                'Exclui Carregando com Valores Fixos
                If MsgBox("Confirma Exclusão do Item : " & lbl_Vendedor.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' No matching Loading_Fim appears in this method. Carrega_Grid_Itens, which always
                ' runs below, ends the indicator.
                Loading_Inicia(False)
                ' The row is identified by client and item number, not by CD_ID.
                Deleta_Dados("TBL_ENTIDADES_VENDEDORES", "(CD_ENTIDADE = " & CLng(ed_Cliente.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                Linha_Atual = Linha_Atual - 1
                ' Renumbers the client's remaining items so they run 1..n again, and the grid
                ' reload below shows the new numbers.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Carrega_Grid_Itens()
            Novo(2)

            If txt_Vendedor.Enabled Then
                txt_Vendedor.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates and stores the link. Comando is not read in the body, so every caller gets the
    ''' same behaviour. The duplicate check runs only for new records. An existing row is updated in
    ''' the recordset Localizar left open. Every success path ends in Localizar, which refreshes the
    ''' screen and returns to browse mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        'Comando:
        '0 - Sem mensagem e sem Atualiza Pesquisa Geral
        '1 - Com Mensagem e Atualiza Pesquisa Geral

        Try
            ' Shortcut keys reach here in any state, so a disabled Salvar is what blocks saving in
            ' browse or read-only mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            Formata_Campos()

            'validação para avançar nos txts
            SendKeys.Send("{TAB}")

            'valida campos obrigatorios
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' SendKeys.Send only queues the TAB. This DoEvents lets it be processed, so the
            ' focused field's Validating can set its error before the checks below.
            Application.DoEvents()

            If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' A client cannot be its own salesperson. For example, client 15 with salesperson 15
            ' is rejected.
            If txt_Vendedor.Text = ed_Cliente.Text Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor não pode ser Igual ao do Cliente.", ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(ed_Cliente.Text) Then Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The checks above only mark controls. This call decides whether any marked control
            ' remains, including errors set earlier by txt_Vendedor_Validating.
            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else

                If Not IsNumeric(lbl_ID.Text) Then
                    ' Only a new record is checked for an existing row with the same client and
                    ' salesperson.
                    If Busca_Count("TBL_ENTIDADES_VENDEDORES", "CD_ENTIDADE = " & CLng(ed_Cliente.Text) & " AND CD_VENDEDOR = " & CLng(txt_Vendedor.Text)) > 0 Then
                        MsgBox("Já Existe um Vendedor Cadastrado com os Dados Atuais.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Loading_Inicia(False)

                Dim SQLGravacao As String = ""

                With TbClientes_VendedoresItens

                    ' New rows are added to an empty selection on the table, since CD_ENTIDADE = 0
                    ' matches no client. If the recordset is still open from Localizar while the
                    ' screen holds a new record, it is reopened the same way before AddNew.
                    If .State = ADODB.ObjectStateEnum.adStateClosed Then
                        SQLGravacao = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES WHERE (CD_ENTIDADE = 0)"
                        .Open(SQLGravacao, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        SQLGravacao = String.Empty

                    ElseIf Not IsNumeric(lbl_ID.Text) Then

                        .Close()
                        SQLGravacao = "SELECT * FROM DBO.TBL_ENTIDADES_VENDEDORES WHERE (CD_ENTIDADE = 0)"
                        .Open(SQLGravacao, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                        SQLGravacao = String.Empty
                    End If

                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ' Takes the new item number from Busca_MaxItem over the client's rows,
                        ' filtered by the client code on frm_Clientes.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "SEL_ENTIDADES_VENDEDORES", "CD_ENTIDADE = " & My.Forms.frm_Clientes.lbl_Cod.Text)

                    End If
                    ' These columns are written for both new and existing rows. CD_USUARIOAT and
                    ' DT_ATUALIZACAO record the last change, with the time taken from the server.
                    .Fields("CD_ENTIDADE").Value = ed_Cliente.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With

                My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                If Not IsNumeric(lbl_ID.Text) Then
                    ' The new row's CD_ID is read from the recordset after Update and stored in
                    ' lbl_ID. This marks the record as saved for every IsNumeric(lbl_ID) test in
                    ' the form.
                    lbl_ID.Text = TbClientes_VendedoresItens.Fields("CD_ID").Value
                    'Recarrega Ação do Clique Duplo
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                Else
                    'Recarrega Ação do Clique Duplo
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                End If

                st_Status.Text = "Pronto."

            End If

        Catch erro As Exception
            ' On failure, an open recordset (state 1) positioned on a row has its pending AddNew
            ' or edit cancelled. Otherwise the next operation on this shared recordset would still
            ' carry it.
            If TbClientes_VendedoresItens.State = 1 AndAlso Not TbClientes_VendedoresItens.BOF AndAlso Not TbClientes_VendedoresItens.EOF Then TbClientes_VendedoresItens.CancelUpdate()
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the item numbered Codigo_Pesquisado for the client on frm_Clientes into the screen. It
    ''' then refreshes the header and grid, and calls Controla_Botoes(4). Controla_Botoes runs last
    ''' so that its snapshot sees the fully filled screen. A code of 0 means nothing to load.
    ''' </summary>
    Private Sub Localizar()

        'Carrega a Pesquisa Passada

        Try
            'Verifica se o Código está Vazio, Desta Maneira Ocorreu Cancelamento de Pesquisa, não Busca
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The screen is reset first, so that fields whose database value is null or invalid
            ' are left as Type_Cast sets them rather than keeping values from the previous row.
            Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Dim SQL_Select As String

            Loading_Inicia(False)

            With TbClientes_VendedoresItens

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' it is closed first.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                SQL_Select = "SELECT * FROM DBO.SEL_ENTIDADES_VENDEDORES WHERE (CD_ENTIDADE = " & My.Forms.frm_Clientes.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                'Não pode zerar antes de carregar os destinatários pois o erro é (Nenhum Registro Localizado)
                'Então zera após a leitura do banco de dados
                Codigo_Pesquisado = 0
                SQL_Select = String.Empty

                ' When no row matches, the screen stays as Type_Cast left it, in browse mode.
                ' Loading_Fim is called here because this exit skips Carrega_Grid_Itens, which
                ' otherwise ends the indicator.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each value is copied only when it is numeric, a date or non-null. Assigning
                ' DBNull to Text would throw and stop the load halfway.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value

            End With

            ' The header must run before the grid, because Carrega_Grid_Itens converts ed_Cliente
            ' with CLng and uses ed_Item to pick the selected row.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            Controla_Botoes(4)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request: it honours the Novo button and offers to
    ''' save a record that is being edited. Comando 2 comes from Excluir: it closes the item
    ''' recordset, so Gravar opens it fresh on the table. Every value then clears the screen and
    ''' applies Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        'Cadastro Novo, Executa Função de Limpeza de Memos para Edição

        Try
            'Verifica Salvando se deve ou não Salvar Antes de Limpar
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar marks unsaved typing, which is the only case where the user is
                ' asked to save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbClientes_VendedoresItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbClientes_VendedoresItens.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the client code and name from the frm_Clientes default instance. Every query in this
    ''' form filters by that client, either through ed_Cliente or directly through
    ''' frm_Clientes.lbl_Cod.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        'Carrega dados padrão do Cliente
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Cliente.Text = My.Forms.frm_Clientes.lbl_Cod.Text
            lbl_Cliente.Text = My.Forms.frm_Clientes.txt_Entidade.Text

            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only updates the status bar. No field value or format is changed here.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Rebinds the grid to a fresh DataSet holding all of the client's rows, ordered by CD_ITEM. It
    ''' then selects the row matching ed_Item, since items run 1..n after renumbering. A new DataSet
    ''' and BindingSource are built on each call, so the grid never shows stale rows.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()


        'Esta Função é Executada para Carregamento de Datagrid de Itens( Dataview ).

        Try
            Dim Ds_Consulta_Itens As New DataSet
            Dim Bs_Consulta_Itens As New BindingSource

            Dim SQLItens As String = "SELECT * FROM DBO.SEL_ENTIDADES_VENDEDORES WHERE (CD_ENTIDADE = " & CLng(ed_Cliente.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            'Pesquisa Unificada
            Set_Data_Pesquisa(SQLItens, Ds_Consulta_Itens, "SEL_ENTIDADES_VENDEDORES", 0)

            Bs_Consulta_Itens.DataSource = Ds_Consulta_Itens
            Bs_Consulta_Itens.DataMember = Ds_Consulta_Itens.Tables("SEL_ENTIDADES_VENDEDORES").TableName

            dgv_Detalhamento.DataSource = Bs_Consulta_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                'Limpa Seleção de Itens
                dgv_Detalhamento.ClearSelection()

                ' Verifica se o Item não Passou o Último Registro
                If IsNumeric(ed_Item.Text) Then
                    ' Item n is grid row n-1. Example with 5 rows: ed_Item 3 selects row index 2,
                    ' and ed_Item 7 is past the end, so the last row (index 4) is selected.
                    If CDbl(ed_Item.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(CInt(dgv_Detalhamento.RowCount - 1.0)).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CInt(CDbl(ed_Item.Text) - 1)).Selected = True
                    End If
                End If
            End If

            ' Ends the loading indicator started here. This also ends it for Excluir, which
            ' started one without closing it.
            Loading_Fim(False)

            Dim SQL_Select As String = String.Empty

            st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Renumbers the client's items to their 1-based position in CD_ITEM order. Each row is updated
    ''' by matching its old number. Example: items 1, 2, 4, 5 after deleting 3 become 1, 2, 3, 4.
    ''' Rows are visited in ascending order and each new number is no larger than the old one, so an
    ''' update never lands on a number a later row still holds, as long as item numbers are unique
    ''' per client.
    ''' </summary>
    Private Sub Atualiza_Item()

        'Objetivo: Quando deletar verifica se existe outro registro para subir os itens onde estava o que acabou de ser deletado

        Try
            Dim Bd_RecordTemp As New ADODB.Recordset
            Dim SQL_Temp As String

            With Bd_RecordTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Codigo_Cliente As Long = CLng(ed_Cliente.Text)

                SQL_Temp = "SELECT * FROM DBO.SEL_ENTIDADES_VENDEDORES WHERE (CD_ENTIDADE = " & Codigo_Cliente & ") ORDER BY CD_ITEM"
                ' Abrir_RecordSet opens the snapshot with a client cursor, so RecordCount is
                ' reliable and the loop below walks a fixed list while the UPDATEs change the
                ' rows.
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Bd_RecordTemp, SQL_Temp)
                SQL_Temp = String.Empty

                If .RecordCount > 0 Then
                    Dim TotalRegistros As Integer = 1 : .MoveFirst()

                    Do While Not .EOF

                        ' The UPDATE is issued through SEL_ENTIDADES_VENDEDORES, the same source
                        ' the grid reads.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.SEL_ENTIDADES_VENDEDORES SET CD_ITEM = " & TotalRegistros & " WHERE (CD_ENTIDADE = " & Codigo_Cliente & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        TotalRegistros = TotalRegistros + 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Bd_RecordTemp = Nothing

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Aligns the first three column headers. These columns must already exist when Shown calls
    ''' this, before any DataSource is set. Turning AutoGenerateColumns off keeps later bindings
    ''' from appending one column per field of the query.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            'Reformate as colunas para preencher os cabeçalhos
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Eventos do Form"

    ''' <summary>
    ''' Closes each recordset that is open and drops the form's references before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Clientes_Vendedores_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Fecha Recordset e Libera Memória

            If TbClientes_VendedoresItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbClientes_VendedoresItens.Close()
            TbClientes_VendedoresItens = Nothing

            If TbClientes_Vendedores_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbClientes_Vendedores_Total.Close()
            TbClientes_Vendedores_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '
            Libera_Form(Me)

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' The single dispatcher for this form's actions: toolbar clicks arrive here as keys sent by
    ''' SendKeys. Each Cd_* key acts only without Shift, and it exits after one action, so a key
    ''' runs at most one branch.
    ''' </summary>
    Private Sub frm_Clientes_Vendedores_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Habilita Teclas de Atalho do Formulário

        Try
            ' Focus goes to the salesperson field before Novo. Novo's own save prompt may call
            ' Gravar, which moves focus with TAB.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then ' Novo Registro
                e.Handled = False
                If txt_Vendedor.Enabled Then
                    txt_Vendedor.Focus()
                End If
                Novo(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then ' Salvar 
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then ' Imprimir
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then ' Alterar
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then ' Deletar
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then ' Cancelar
                e.Handled = False
                If txt_Vendedor.Enabled Then
                    txt_Vendedor.Focus()
                End If
                Cancelar()
                Exit Sub
            End If

            ' Shows table information for both the table written to and the source read from.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then  '' Informação das Tabelas
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_VENDEDORES", "SEL_ENTIDADES_VENDEDORES")
                Exit Sub
            End If

            ' Close goes through FormClosing, which may still ask to save or keep the form open.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then ' Sair
                e.Handled = False
                Close()
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key the form sees, to handle Enter at form level.
    ''' </summary>
    Private Sub frm_Clientes_Vendedores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When opened from a search with a pending code (frm_Nome equal to "CHAMOU_CADASTRO" and
    ''' Codigo_Pesquisado above 0), it goes straight to Localizar, which loads header and grid
    ''' itself. Otherwise it aligns the headers, loads the client header and grid, and maximizes.
    ''' Header alignment and maximizing happen only in that second path.
    ''' </summary>
    Private Sub frm_Clientes_Vendedores_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Dim Mensagem As String = frm_Nome
            If Mensagem = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                ' Carrega Registro Pesquisado
                Localizar()
            Else
                'Carrega dados Padrão ao Abrir a Tela
                'Carrega grid dos Itens
                Alinha_Header()
                Carrega_Dados_Cabecalho()
                Carrega_Grid_Itens()
                Formata_Campos()
                WindowState = FormWindowState.Maximized
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The permissions must be loaded before Novo(0), because Controla_Botoes
    ''' reads TbPermissoes fields. Both recordsets get their connection and client cursor before
    ''' Localizar or Gravar open them.
    ''' </summary>
    Private Sub frm_Clientes_Vendedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        Try
            ' Parāmetro Utilizado para Busca Permissões e Configurações do Usuário
            '
            Get_Permissao_Usuario(TbPermissoes, Me)
            '
            ' Carrega Função para Dicas dos Botões na Barra de Menus
            '
            Dicas_BarraMenu(Me, bar_Menu)
            '
            Carrega_Imagens()
            '
            ' Abre Tabela de Configurções do Form e Seta Posições e Cor de Fundo
            '
            Carrega_Configuracoes_Formulario(Me)
            '
            Cria_TxtFoco(Me)    'Não retirar Essa Rotina.
            '
            With TbClientes_VendedoresItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbClientes_Vendedores_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Carrega Novo Registro
            Novo(0)

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Applies only to users with alter permission. When an edit is pending, the dialog defaults to
    ''' Cancel. Yes saves, No discards and clears the error marks, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Clientes_Vendedores_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Privilégio para Alterar o Usuário
        Try
            'Se Tiver acesso Verifica se os Dados foram Salvos ou Cancelados
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Verifica se Existe Alterações Pendentes
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            'Limpa ErrorProvider Após Cancelar o Cadastro
                            My.Forms.frm_Principal.ErrorProvider.Clear() ' Error Provider Limpa para Salvar

                            'Limpar sempre antes de fechar pois no shown atribuiu o botão principal dele mesmo 
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the discarded form is disposed
                                ' here directly.
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Runs after Yes or No. Any control still marked, for example after a save that
                ' failed validation, cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) 'Verifica Se Existe Controles Teclados e Criticados No Error Provider
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Eventos dos TextBox"
    ''' <summary>
    ''' ComFocus and SemFocus receive the field on entry and exit, together with the hint text shown
    ''' for it.
    ''' </summary>
    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' The search key opens the same salesperson search as the button next to the field.
    ''' </summary>
    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                'Chama Pesquisa.
                btn_Vendedor_Click(sender, e)
            End If
            '
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the typed code against registered salespeople. An empty or non-numeric code only
    ''' marks the error, so focus may leave. An unknown code also sets e.Cancel, which keeps focus
    ''' in the field. A found code fills the name and clears the mark. Gravar's error-provider check
    ''' later catches any marked field.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        'Pesquisa o Vendedor no BD das Entidades
        Try
            If txt_Vendedor.Text = "" Then
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Vendedor.Text = ""
            Else
                ' A value equal to txt_DescCampo is left without lookup or error change.
                If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
                '
                If IsNumeric(txt_Vendedor.Text) Then
                    'Atribui Descrição do Vendedor
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                    Application.DoEvents()
                    '
                    Dim Bd_RecordTemp As New ADODB.Recordset
                    Dim SQL_Temp As String
                    '
                    With Bd_RecordTemp
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' Example: code 42 gives "... WHERE CD_ENTIDADE = 42 AND X_VENDEDOR = 1",
                        ' followed by whatever Get_Filtro_Entidade_Filial appends. Only entities
                        ' flagged as salesperson can be linked.
                        SQL_Temp = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(Me.txt_Vendedor.Text) & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Bd_RecordTemp, SQL_Temp)
                        SQL_Temp = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else

                            lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                            ' An empty message clears the field's error mark, which
                            ' Verifica_ErrorProvider then no longer counts.
                            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With
                    Bd_RecordTemp = Nothing
                Else
                    lbl_Vendedor.Text = ""
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the entity search. frm_Nome tells the search which form called it. When the field
    ''' comes back holding "MULTIPLOS", it is emptied and the grid is reloaded.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            'Abre Tela de Pesquisa e Seleção de Cadastro 
            'Função Usada no KeyDown também ou seja não usar o senddkeys com o F5 em nenhum local do form
            frm_Nome = Me.Name

            My.Forms.frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(My.Forms.frm_PesqEntidades, "", False, False)

            If txt_Vendedor.Text = "MULTIPLOS" Then
                txt_Vendedor.Text = ""
                Carrega_Grid_Itens()
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos dos Botões MenuBar / ToolBar"
    ''' <summary>
    ''' The toolbar buttons only send the key bound to their action. This keeps KeyDown as the one
    ''' path for buttons and shortcuts, so the state guards in Novo, Gravar and the other actions
    ''' apply to both.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This form's KeyDown has no branch for Cd_Ajuda.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos dos GridView"
    ''' <summary>
    ''' Loads the double-clicked row by its CD_ITEM. Linha_Atual keeps the grid index for Excluir to
    ''' adjust. An empty grid is ignored, because CurrentRow would be Nothing.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            'Verifica se existem Registros, Caso contrário Sai Sub Rotina
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            'Atribui Código Pesquisado ao Registro Buscado e Chama Função Localizar
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            '
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            '
            Localizar()

        Catch erro As Exception
            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The change-history window opens only for a saved record, one with a numeric lbl_ID. frm_Nome
    ''' tells that window which form called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then
            'Abre Tela de Log Auditoria
            frm_Nome = Me.Name
            Centra_Pesquisa(My.Forms.frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

End Class
