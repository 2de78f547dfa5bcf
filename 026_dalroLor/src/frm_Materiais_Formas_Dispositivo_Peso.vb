Imports ADODB
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class frm_Materiais_Formas_Dispositivo_Peso

    ''' <summary>
    ''' Stays open between calls. Localizar leaves it on the loaded row, and Gravar then updates
    ''' that row. FormClosed closes it.
    ''' </summary>
    Dim TbDispositivo As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Both arrays start with one element. A length of 1 means "no snapshot yet", and
    ''' Controla_Botoes(4) tests for that before writing history.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    Private Function Get_Permissao_User_OLD() As Byte 'Inibir a verificação de Permissões
        Try

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                'Defin(e Cursor no Cliente, para Poder Manipular RecordSet
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Monta Comando SQL
            Dim SQL As String = "SELECT * " &
                                "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
                                "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            'Abre Tabela.
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            'Verifica Permissoes de Acesso do Usuários para esse Form
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            'Carrega ImageList de Botões
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            'Adiciona ImageList
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            ' These are fixed positions in frm_Principal.img_Menus. A missing index raises an
            ' error, and every button after it keeps its designer image.
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96) 'Log / Histórico


        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '   Função......:   Bloqueia ou Libera Botões da Tool Bar
        '   Parâmetros..:   1 - Novo
        '                   3 - Alterar
        '                   4 - Carga Inicial
        Try

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the work continues.
            Application.DoEvents()

            'Mantém Todos os Botões Desabilitados
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Without insert, delete or alter permission, the form is read-only whatever
                ' Comando is, and no history is compared.
                Habilita_Campo(2, Me) 'Coloca o Form Todo em Modo Leitura
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                ' 1 is new, 3 is edit and 4 is after a load. Case 3 changes nothing when alter
                ' permission is missing.
                Select Case Comando
                    Case 1 'Novo
                        'Verifica Permissão de Inserir 
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me) 'Coloca o Form Todo em Modo de Edição
                            btn_Salvar.Enabled = True
                            ' In new mode Excluir works as "discard entry", so it needs only
                            ' insert permission.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me) 'Coloca o Form Todo em Modo Leitura
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        'Limpa o Vetor para Verificar Alterações nos Dados 
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        'Controla Botões
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'Limpa Erros
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar
                        'Verifica Permissão de Alterar 
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me) 'Coloca o Form Todo em Modo de Edição
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If
                    ' After a record is loaded, editing stays locked until Alterar. The screen
                    ' snapshot is then compared with the previous one and kept.
                    Case 4
                        Habilita_Campo(2, Me) 'Coloca o Form Todo em Modo Leitura

                        'Verifica Permissão de Inserir 
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        'Verifica Permissão de Alterar 
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        'Limpa Erros
                        frm_Principal.ErrorProvider.Clear()

                        'Verifica se os Dados Foram Alterados
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when an earlier full snapshot exists. After Novo
                        ' or a fresh load, the arrays hold one element, so the first Case 4 only
                        ' stores the snapshot.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'Guarda Dados Para uma Próxima Verificação
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            'Mostra Mensagem de Proseesamento Finalizado.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Relatorio()
        '   Função......:   Reportar Dados em Relatório
        Try
            'Verifica se Há uma Pesquisa de Dados a Ser Realizada
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Without a saved code there is nothing to filter the report by. A save is tried
                ' first, and no report is produced if the code is still missing afterwards.
                Me.Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                'Verifica se Existem Alterações e se Quer Salvar Antes de Imprimir
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button means the form is in new or edit mode, so the
                    ' screen may differ from the database.
                    If btn_Editar.Enabled = False Then
                        ' 6 is the value of MsgBoxResult.Yes.
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then
                            Me.Gravar(0)
                        End If
                    End If
                End If
            End If

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Centralizando Formulário na Tela
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Configura Argumentos de Busca Necessário para o Relatorio
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO.CD_DISPOSITIVO} = " & lbl_Cod.Text

            'Abre Forma Padrão de Configuração de Impressão
            Procedures.Centra_Relatorio("rel_Materiais_Formas_Dispostivos_Peso.lay", "RELAÇÃO DE DISPOSITIVOS DE PESO CADASTRADOS.", "Relatório de Dipositivos de Peso Cadastrados")

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Alterar()
        '   Função......:   Altera Dados Existentes
        Try

            'Verifica se Deve Prosseguir 
            If btn_Editar.Enabled = False Then Exit Sub

            'Controla Botões
            Controla_Botoes(3)

            'Altera Foco para Objeto
            If txt_Dispositivo.Enabled Then txt_Dispositivo.Focus()

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Cancelar()
        '   Função ........:   Cancela Alterações e Restaura Dados Originais
        Try
            ' Cancelling a saved record reloads it from the database. Cancelling a new one clears
            ' the form again.
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads this shared variable and resets it to 0.
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Me.Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Excluir()
        '   Função......:   Exclui Registro Selecionado
        Try
            ' The Enabled state is the gate for both the button and the shortcut key.
            If btn_Excluir.Enabled = False Then Exit Sub

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' With a saved code the row is deleted. Without one, Excluir only discards the unsaved
            ' entry.
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Dipositivo : " & txt_Dispositivo.Text & "?",
                          vbDefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                'Inicia Animação de Carregamento
                Loading_Inicia()

                'Deleta Cadastro
                Procedures.Deleta_Dados("TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO", "(CD_DISPOSITIVO = " & lbl_Cod.Text & ")")

            Else
                If MsgBox("Cancelar Cadastro?", vbDefaultButton2 + MsgBoxStyle.Question _
                          + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            'Prepara Objetos do Formulario para Novo
            Novo(2)

            'Altera Foco para Objeto
            If txt_Dispositivo.Enabled Then txt_Dispositivo.Focus()

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Gravar(ByVal Comando As Byte)
        '   Função......:   Grava Registros
        Try
            ' Salvar is disabled outside new or edit mode and without permission. This also stops
            ' the saves started by Relatorio, Novo and FormClosing.
            If btn_Salvar.Enabled = False Then Exit Sub

            'Valida Gotfocus
            SendKeys.Send("{TAB}")

            'Controles - Diversos Checks
            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' This repeats the check in Validating, because Validating skips text that has not
            ' changed since the control got focus.
            If Trim(txt_Dispositivo.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Dispositivo, "Nome do Dipositivo é Obrigatório.")

            'Verifica Presença de Erros
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia()

            With Me.TbDispositivo
                'Inicializa Objeto com os Atributos da TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' The filter on code 0 opens an empty set that only serves AddNew. This runs
                    ' only when the recordset is closed, meaning after Novo(2) or on the first
                    ' save.
                    Dim SQL As String = "SELECT * FROM " & _
                                        "DBO.TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO " &
                                        "WHERE (CD_DISPOSITIVO = 0)"
                    'Abre tabela
                    .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty
                End If
                ' A label that is not numeric means a new record. Otherwise the current row of
                ' TbDispositivo is updated, which relies on Localizar having opened it on this
                ' same code.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    'Inclui Usuário do Cadastramento
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                'Inclui ou Atualiza Usuário da Atualização
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario


                's inclui Campos Preenchidos para Gravacao
                .Fields("DS_DISPOSITIVO").Value = txt_Dispositivo.Text

                ' Blank or whitespace-only notes are stored as NULL, not as an empty string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The timestamp comes from the server, so all workstations record the same clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            'Mostra Mensagens de Gravação Concluída com Sucesso 
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_Cod.Text) Then
                ' The label is read again after Update and is still not numeric for a new row. The
                ' identity must be fetched before Localizar, which needs the code.
                lbl_Cod.Text = Busca_Identity("TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO")
            End If

            'Localiza Registro
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Me.Localizar()

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Tratamento de Erros
            If TbDispositivo.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not TbDispositivo.BOF AndAlso Not TbDispositivo.EOF Then TbDispositivo.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Localizar()
        '   Função......:   Localizar Registro
        Try
            'Verifica se Há uma Pesquisa de Dados a Ser Realizada
            If Codigo_Pesquisado = 0 Then Exit Sub

            'Limpa campos para receber novos dados
            Type_Cast(Me)

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia()

            'Localiza cadastro a ser alterado
            With Me.TbDispositivo
                'Inicializa Objeto com os Atributos do Dispositivo Desejado
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Dim SQL As String = "SELECT * " &
                                    "FROM DBO.SEL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO " &
                                    "WHERE (CD_DISPOSITIVO = " & Codigo_Pesquisado & ")"
                'Abre tabela
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                'Zera Variável de Pesquisa
                Codigo_Pesquisado = 0
                ' Codigo_Pesquisado was zeroed just above, so calling Localizar again without a
                ' new search does nothing.
                SQL = String.Empty


                'Verifica se Achou o Registro
                If .RecordCount <= 0 Then
                    ' When no row is found, the form stays cleared by Type_Cast and the buttons
                    ' keep their previous state.
                    Loading_Fim()
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_DISPOSITIVO").Value) Then lbl_Cod.Text = .Fields("CD_DISPOSITIVO").Value
                If Not IsDBNull(.Fields("DS_DISPOSITIVO").Value) Then txt_Dispositivo.Text = .Fields("DS_DISPOSITIVO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                'Mostra Data de Cadastro
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                'Mostra Data de Atualização
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'Inicia Montagem de Relacionamentos do Dispositivo
                'Mostra Mensagem de Processamento
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'Mostra Nomes de Usuários de Alterações
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With


            'Salva Campo Para Controle de Dados Alterados
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                ' This stores the active control's text, which Validating compares against to skip
                ' unchanged input. The step is skipped when the form was opened as
                ' CHAMOU_CADASTRO.
                If Not Me.ActiveControl Is Nothing Then
                    txt_DescCampo = Me.ActiveControl.Text
                End If
            End If

            'Controla Botões
            Controla_Botoes(4)
            Loading_Fim(False)

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Novo(ByVal Comando As Byte)
        '   Função......:   Prepara Objeto para Novo ou Limpa Dados
        Try
            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request and goes through the Novo and save checks. 2 comes from
            ' Excluir and also closes the recordset.
            If Comando = 0 Then
                'Verifica se Deve Prosseguir Com Função 
                If btn_Novo.Enabled = False Then Exit Sub

                'Verifica se Dados Devem Ser Salvos Antes de Limpar Objetos
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If

            'Libera Objeto Recordset
            If Comando = 2 Then If TbDispositivo.State = 1 Then TbDispositivo.Close()

            'Limpa e Prepara objeto para Novo 
            Type_Cast(Me)
            ' Case 1 turns on editing and empties the history snapshot.
            Controla_Botoes(1)

            'Mostra Mensagem de Proseesamento.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Materiais_Formas_Dispositivo_Peso_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '   Função......:   Ao Fechar o Formulário
        '   Parâmetros..:   sender = Quem chamou / e = Argumento
        Try
            'Fecha Objeto Tabela de Dispositivos
            If TbDispositivo.State = 1 Then TbDispositivo.Close()
            ' The recordsets are released here. Any later handler that reads TbPermissoes would
            ' fail.
            TbDispositivo = Nothing

            'Fecha Objeto de Permissões de Usuários
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            'Libera Formulário
            Libera_Form(Me)

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Materiais_Formas_Dispositivo_Peso_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '   Função......:   Verifica Pendências Antes de Fechar Formulario
        '   Parâmetros..:   sender = Quem chamou / e = Argumento
        Try
            'Verifica se Usuário Possui Permissão de Alterar 
            If TbPermissoes.Fields("X_Alterar").Value = True Then


                ''Verifica se Há Cadastro Ativo e Alterado Para Salvar
                If btn_Editar.Enabled = False Then
                    ' vbOKCancel (1) plus vbAbortRetryIgnore (2) gives 3, the same value as
                    ' vbYesNoCancel. With vbDefaultButton3, Cancel is the default button.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbOKCancel + vbAbortRetryIgnore + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            'Executa Gravação de Cadastro
                            Gravar(0)
                        Case MsgBoxResult.No
                            ' Limpa os Erros
                            frm_Principal.ErrorProvider.Clear()
                            'Finaliza Formulario
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If

                'Verifica Erros 
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only unshifted keys are handled. Each action checks its own button's Enabled state, so a
    ''' shortcut cannot do more than the toolbar allows.
    ''' </summary>
    Private Sub frm_Materiais_Formas_Dispositivo_Peso_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False : Novo(0) : If txt_Dispositivo.Enabled Then txt_Dispositivo.Focus() : Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False : Gravar(0) : Exit Sub
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False ' Desabilita Todas as Teclas de Função
                'Verifica se Há Cadastro Ativo e Alterado Para Salvar
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' The save prompt before searching appears only while editing, and only
                        ' when Verifica_Localizar returns True for the current code.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO", "CD_DISPOSITIVO") = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                ' Limpa os Erros
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                'Realiza a Pesquisa  'Verifica Erros e da Foco no Ctr
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' These values are set before the search window opens. Localizar then reads the
                ' code the search left in Codigo_Pesquisado, and exits at once when it is 0.
                frm_Nome = Me.Name & "_Dispositivo_Peso"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Formas_Dispositivo_Peso", False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False : Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False : Alterar() : Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False : Excluir() : Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Dispositivo.Enabled Then txt_Dispositivo.Focus()
                Cancelar() : Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO", "SEL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False : Me.Close() : Exit Sub
            End If
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Materiais_Formas_Dispositivo_Peso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions must load first, because Controla_Botoes reads TbPermissoes. Novo(0) runs last
    ''' and passes its checks without a prompt, since the designer leaves Novo and Editar enabled.
    ''' </summary>
    Private Sub frm_Materiais_Formas_Dispositivo_Peso_Load(sender As Object, e As EventArgs) Handles Me.Load
        '   Função......:   Inicialização de Variáveis e Objetos
        Try
            'Carrega Permissões de Acesso do Usuário Para Este 
            Get_Permissao_Usuario(TbPermissoes, Me)

            'Coloca Dicas dos Botões
            Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Imagens
            Carrega_Imagens()

            'Busca Configurações do Formulário
            Procedures.Carrega_Configuracoes_Formulario(Me)

            'Cria Txt de Foco
            Cria_TxtFoco(Me)

            'Inicializa Objeto Recordset
            With TbDispositivo
                'Conecta Objeto de Dispositivos com o Recordset Utilizado no Cadastramento da BD
                .ActiveConnection = ConexaoBd.CnBanco
                'Defin(e Cursor no Cliente, para Poder Manipular RecordSet
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Prepara Formulário Para Novo Registro
            Novo(0)

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Dispositivo_GotFocus(sender As Object, e As EventArgs) Handles txt_Dispositivo.GotFocus
        ComFocus(Me, txt_Dispositivo, "Nome do Dispositivo.", 0)
    End Sub
    Private Sub txt_Dispositivo_LostFocus(sender As Object, e As EventArgs) Handles txt_Dispositivo.LostFocus
        SemFocus(Me, txt_Dispositivo, 1)
    End Sub
    Private Sub txt_Dispositivo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dispositivo.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Dispositivo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Dispositivo.Validating
        '   Função......:   Validação do Preenchimento do Ctr
        '   Parâmetros..:   sender = Quem chamou / e = Argumento
        Try
            'Verifica se Há Digitação
            If txt_Dispositivo.Text = txt_DescCampo Then Exit Sub

            'Verifica Presença de Texto no Objeto
            If Trim(txt_Dispositivo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Dispositivo, "O Nome do Dispositivo é Obrigatório.")
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Dispositivo, "")
            End If

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its shortcut key, so every action runs through KeyDown.
            ' With KeyPreview set on the form, the form gets the key before the control.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' This marks this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Dispositivo_TextChanged(sender As Object, e As EventArgs) Handles txt_Dispositivo.TextChanged
    End Sub
    ''' <summary>
    ''' When another screen opened this form with a code preset, the record is loaded only after the
    ''' form is visible.
    ''' </summary>
    Private Sub frm_Materiais_Formas_Dispositivo_Peso_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '   Função ...........:   Chamada da função Localizar após a Exibição do Formuláro
        '   Parâmetros .......:   sender = Quem chamou / e = Argumento
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select

        Catch ex As Exception
            'Tratamento de Erros
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History exists only for a saved record, so the button does nothing while the code is not
        ' numeric.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

End Class
