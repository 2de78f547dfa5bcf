Imports ADODB
Imports System.ComponentModel
''' <summary>
''' Registration screen for campaign and promotion names. Controla_Botoes switches it between new
''' (1), edit (3) and view (4) modes. TbGenero holds the row being shown or edited.
''' </summary>
Public Class frm_Materiais_Promocao_Nome

#Region "Declaração das Varáveis Globais"
    ' --------------------------------------------------------------------------------------------------------
    '  DEFINIÇÃO DE INSTANCIAS DE OBJETOS DE CONEXÃO E RECORDSET
    ' --------------------------------------------------------------------------------------------------------

    Dim TbGenero As New ADODB.Recordset          'Recebe a conexão com a tabela de usuários
    ''' <summary>
    ''' Must be loaded in Load before any mode change. X_INCLUIR, X_ALTERAR and X_EXCLUIR decide
    ''' which buttons are enabled.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset    'Recebe as permissões dos usuários

    ''' <summary>
    ''' Declared with one element, so Length is 1 until Carrega_Vetor_Dados_Tela fills it. That
    ''' length is the "empty" marker Controla_Botoes tests before writing the audit entry.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String         'Vetor para armazenar os dados do RecordSet antes de habilitar edição
    Dim Vetor_Dados_Anterior(0) As String      'Vetor para armazenar os dados do RecordSet antes de habilitar edição

#End Region

#Region "Funções e Procedimentos do Formulário"

    Private Function Get_Permissao_User_OLD() As Byte
        ' ------------------------------------------------------------------------------------
        ' Função que Retorna as Permissões de Cada Usuário ao Sistema
        ' ------------------------------------------------------------------------------------
        Try
            '----------------------------------
            'INICIO MONTA CONEXÃO COM O BANCO
            '----------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text paint before the query blocks the interface.
            Application.DoEvents()

            TbPermissoes.ActiveConnection = CnBanco
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient

            ' Permissions are looked up by this form's Name and the logged-in user's code.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            ' The title is marked read-only when the user may neither include, delete nor alter.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Images are taken from the main form's shared list by index. Index 96 must exist for
            ' the history button, or the error handler runs after the earlier buttons have already
            ' been set.
            bar_Menu.ImageList = frm_Principal.img_Menus
            '-----------------------------------------------------------------------------------
            'Carrega os Avatares do Menu
            '-----------------------------------------------------------------------------------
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

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only Comando 1, 3 and 4 are handled. Any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Limpa os Campos para Realização de Novo Cadastro ou Consulta
        ' A Variável "Comando", indica onde será habilitado o Foco
        ' Se Comando for
        '   1 - Foco irá para o Código. (Habilita Botão Salvar)
        '   3 - Foco irá para o Primeiro Campo depois do Código (Menu Editar)
        '   4 - Foco desabilita todos os Botões de Atualização e Habilita Somente o botão Novo
        ' ------------------------------------------------------------------------------------
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'REALIZA A CONFIGURAÇÃO DE BOTÕES E VARIÁVEIS SEGUNDO AS PERMISSÕES DO USUÁRIO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Read-only user: mode 2 is the one this form uses for viewing, and every editing
                ' button is switched off whatever Comando was passed.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            '-- Habilita os campos para preenchimento
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled on a new record so it can be abandoned through
                            ' Excluir's "Cancelar Cadastro?" branch.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        '-- Limpa os vetores para gravação da auditoria
                        Vetor_Dados_Atual = New String(0) {}
                        ' New String(0) {} has Length 1, which the Length > 1 test in case 4 reads
                        ' as "no baseline loaded yet".
                        Vetor_Dados_Anterior = New String(0) {}

                        '-- Controla Botões
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        '-- Busca o Último Código + 1
                        txt_Codigo.Text = Busca_MaxItem("CD_NOME_PROMOCAO", "TBL_MATERIAIS_PROMOCAO_NOME", "")

                        '-- Limpa a Imagem de Validação dos Componentes
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR this case changes nothing. Alterar reaches it only
                        ' when Editar is enabled, which case 4 allows only with X_ALTERAR.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            '-- Habilita os campos para preenchimento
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

                    Case 4
                        '-- Desabilita os campos para consulta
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

                        ' In view mode delete is off. It becomes available only after Editar (case
                        ' 3 with X_EXCLUIR) or while a new record is open.
                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False

                        '-- Limpa a Imagem de Validação dos Componentes
                        frm_Principal.ErrorProvider.Clear()

                        'Captura os Valores Originais do Recordset
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Somente grava se já foram carregados os dados originais do formulário
                        If Vetor_Dados_Anterior.Length > 1 Then

                            ' Writes the audit entry only when Vetor_Dados_Anterior has more than
                            ' one element. Controla_Botoes(1) resets both arrays to a single
                            ' element, so saving a brand-new record writes no entry here. Only a
                            ' save after an earlier Localizar has left a fuller snapshot gets
                            ' compared.
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_PROMOCAO_NOME", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' The snapshot just taken becomes the baseline for the next save. It must
                        ' run after the comparison above, or the entry would compare the new
                        ' values with themselves.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Aciona a Rotinas de Relatórios 
        ' ------------------------------------------------------------------------------------
        Try
            ' The report filter below needs a numeric code, so an unsaved screen is saved first.
            ' The second check stops when Gravar returned without a code, for example because
            ' Salvar was disabled.
            If Not IsNumeric(txt_Codigo.Text) Then
                Gravar(0)
                If Not IsNumeric(txt_Codigo.Text) Then
                    Exit Sub
                End If
            Else
                ' A disabled Editar button means a new record or an edit is in progress. Cases 1
                ' and 3 disable it, and case 4 enables it only with X_ALTERAR, hence both
                ' conditions.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then         ' Se Estiver Habilitado o Botão Editar, Então Não Existe Atualização Pendente
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then ' Se SIM Confirma Atualização
                        Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'CHAMA TELA PADRÃO DE CONFIGURAÇÃO 
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' txt_Codigo.Text is placed straight into the report formula. The checks above make
            ' sure it is numeric at this point.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_PROMOCAO_NOME.CD_NOME_PROMOCAO} = " & txt_Codigo.Text

            Centra_Relatorio("rel_Materiais_Marca.lay", "RELAÇÃO DE MARCAS CADASTRADAS.", "Relatório de Marcas Cadastradas", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Habilita os Botões e Campos para Realizar Alterações no Cadastro 
        ' ------------------------------------------------------------------------------------
        Try

            '  Se o Botão Editar está desabilitado Então Já Será Editado antes do Pedido de Alteração
            '  Isto evita que Seja Criado um Novo Registro para um Que já foi Criado e Não Salvo
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            '  Seta o Foco no Código
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            '-- Exibe a Descrição no Rodapé do Programa
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Cancela a Edição do Registro
        ' ------------------------------------------------------------------------------------
        Try
            ' A numeric code reloads the record from the database and drops the edits. For a new
            ' record that code is not in the table yet, so Localizar takes its empty-result
            ' branch.
            If IsNumeric(txt_Codigo.Text) = True Then
                Codigo_Pesquisado = txt_Codigo.Text
                Localizar()
            Else
                ' Without a numeric code, it restarts a blank new record.
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Exclui um Registro que está sendo editado ou só limpa os dados
        ' ------------------------------------------------------------------------------------
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) AndAlso TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                ' vbDefaultButton2 makes "No" the default, so Enter does not delete.
                If MsgBox("Confirma Exclusão da Marca : " & txt_Nome.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
                ' Deletes by code only. Novo(2) below then closes the recordset and starts a blank
                ' record.
                Deleta_Dados("TBL_MATERIAIS_PROMOCAO_NOME", "(CD_NOME_PROMOCAO = " & txt_Codigo.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Novo(2)

            '  Seta o Foco no Código
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            '-- Exibe a Descrição no Rodapé do Programa
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields, inserts or updates through TbGenero, then reloads the record
    ''' so the view mode and audit snapshot follow.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Verifica a Integridade dos Dados e Envia para Grvação do Registro
        ' Se a Variável Comando For:
        '   0 - Será Salvo a Inclusão/Alteração sem Perguntas
        '   1 - Será Perguntado antes da Inserção
        ' ------------------------------------------------------------------------------------
        Try
            ' Salvar's enabled state is the gate for every save. Callers such as Relatorio, Novo
            ' and the close prompt therefore save nothing in read-only or view mode.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the field being typed in. The DoEvents below lets that keystroke be
            ' processed, so the field's Validating handler can set its ErrorProvider mark before
            ' the checks here run.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A blank code takes the next sequence number before validation. A save that then
            ' fails validation still leaves that number in the box.
            If Not IsNumeric(txt_Codigo.Text) Then                                              ' Busca Próximo Nº da Seqüencia
                txt_Codigo.Text = Busca_MaxItem("CD_NOME_PROMOCAO", "TBL_MATERIAIS_PROMOCAO_NOME", "") ' Se NÃO for Numerico passa o proximo
            End If

            If Trim(txt_Nome.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "Nome da Promoção é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            '-----------------------------------------------
            'DATA DE VALIDADE ESTÁ COMO OBRIGATÓRIO
            '------------------------------------------------------
            If Not IsDate(txt_DtValidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtValidade, "Data de Validade da Promoção é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            '-- Se Existem Campos Obrigatórios Não Informados, Avisa e Seta o Foco no 1º Campo Inválido
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '-- Inicia a Gravação dos Dados
            '---------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)  'ABRE UMA BARRA DE LOADING INDETERMINADA

            Dim Sql As String = ""
            ' State 0 means closed. Opening on code 0 gives an updatable recordset with the
            ' table's columns for AddNew. When it is already open, it holds the row Localizar
            ' loaded, and the assignments below edit that row.
            If TbGenero.State = 0 Then
                '--Garante que o RecordSet esteja aberto para gravação.
                Sql = "SELECT * FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME WHERE (CD_NOME_PROMOCAO = 0)"
                TbGenero.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql = String.Empty
            End If

            With TbGenero
                ' CD_USUARIO is set only on insert, so the user who created the record is kept on
                ' later edits. CD_USUARIOAT and DT_ATUALIZACAO are rewritten on every save.
                If Verifica_Existe(txt_Codigo.Text, "TBL_MATERIAIS_PROMOCAO_NOME", "CD_NOME_PROMOCAO", 0) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_NOME_PROMOCAO").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_NOME_PROMOCAO").Value = txt_Nome.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DT_VALIDADE").Value = txt_DtValidade.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading from the view refreshes DT_CADASTRO and the login names on the status bar.
            ' Through Controla_Botoes(4), it also takes the audit snapshot of what was just saved.
            Codigo_Pesquisado = txt_Codigo.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'REVERTE E DESFAZ A GRAVAÇÃO CASO ALGUEM OCORRA UM ERRO EVITANDO GRAVAÇÃO PARCIAL
            If TbGenero.State = 1 AndAlso Not TbGenero.BOF AndAlso Not TbGenero.EOF Then TbGenero.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado and switches to view mode. It does
    ''' nothing when no code has been set.
    ''' </summary>
    Private Sub Localizar()
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Localiza os Dados na Tabela 
        ' ----------------------------------------------------------------------------------
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)  'ABRE UMA BARRA DE LOADING INDETERMINADA

            ' State 1 means open. An ADO recordset cannot be opened again while it is open, so it
            ' is closed first.
            If TbGenero.State = 1 Then TbGenero.Close()

            Dim Sql As String = String.Format("SELECT * FROM DBO.SEL_MATERIAIS_PROMOCAO_NOME WHERE (CD_NOME_PROMOCAO = {0})", Codigo_Pesquisado)
            TbGenero.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' Cleared after use so that a later call with no new code exits at the first check.
            Codigo_Pesquisado = Nothing
            Sql = String.Empty

            With TbGenero
                ' A client-side cursor is set in Load, so RecordCount is the actual row count.
                ' With no row, the screen offers the next free code and keeps the rest of its
                ' state.
                If .RecordCount <= 0 Then
                    '---- Caso o Registro Esteja Inativo em Algum Relacionamento ou Foi Excluído ------
                    Loading_Fim(False)
                    txt_Codigo.Text = Busca_MaxItem("CD_NOME_PROMOCAO", "TBL_MATERIAIS_PROMOCAO_NOME", "")
                    Exit Sub
                End If
                If IsNumeric(.Fields("CD_NOME_PROMOCAO").Value) Then txt_Codigo.Text = .Fields("CD_NOME_PROMOCAO").Value
                If Not IsDBNull(.Fields("DS_NOME_PROMOCAO").Value) Then txt_Nome.Text = .Fields("DS_NOME_PROMOCAO").Value
                'OBSERVAÇÕES
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                'DATA DE VALIDADE
                If IsDate(.Fields("DT_VALIDADE").Value) Then txt_DtValidade.Text = .Fields("DT_VALIDADE").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

            End With

            'BUSCA OS USUÁRIOS E ATUALIZA CONFORME RESULTADO DA CONSULTA AO BANCO DE DADOS
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbGenero.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbGenero.Fields("DS_LOGIN").Value
            If Not IsDBNull(TbGenero.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbGenero.Fields("DS_LOGINAT").Value

            'Somente no Retorno da Chamada do Próprio formulário, a Pesquisa Não Guardará o Nome do Campo
            If (frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO") AndAlso Me.ActiveControl IsNot Nothing Then
                ' Storing the focused control's text makes that control's Validating handler see
                ' no change and exit early. The handlers for txt_Nome and txt_Codigo compare
                ' against txt_DescCampo. This is skipped when the screen was reached through
                ' "CHAMOU_CADASTRO".
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the screen for a new record. Comando 0 is the user's request and may prompt for a
    ''' save. Comando 2 follows a delete.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        ' ------------------------------------------------------------------------------------
        ' Procedimento que Prepara a Limpeza dos Campos para um Novo Cadastro
        ' ----------------------------------------------------------------------------
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar button means unsaved changes, so the user is offered a save
                ' before the screen is cleared. Comando 0 is the user's request; Excluir passes 2.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbGenero.State = 1 Then
                    ' After a delete, the loaded row no longer exists. Closing the recordset makes
                    ' the next Gravar reopen the empty one and add a row instead of editing the
                    ' deleted one.
                    TbGenero.Close()
                End If
            End If

            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Funções Referente ao Formulário"
    ''' <summary>
    ''' Recordsets are closed only when open (State 1) before the references are released.
    ''' </summary>
    Private Sub frm_Materiais_Promocao_Nome_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' ------------------------------------------------------------------------------------
        ' Disparado logo depois ter fechado o formulário
        ' ------------------------------------------------------------------------------------
        Try
            'LIBERA OS MÓDULOS USADOS DA MEMORIA
            If TbGenero.State = 1 Then TbGenero.Close()
            TbGenero = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Promocao_Nome_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' ------------------------------------------------------------------------------------
        ' Disparado logo antes do formulário ser fechado
        ' Nesta rotina chama a função que valida a existência de informações do registro
        ' e solicita a finalização antes de fechar o formulário, caso já tenha sido
        ' preenchido com dados
        ' ------------------------------------------------------------------------------------
        Try
            'VERIFICA SE EXISTE PENDÊNCIA DE GRAVAÇÃO
            'Mensagem de Advertência
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then    'Inclusão ou Edição
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' If validation fails inside Gravar, its marks stay set and the check
                            ' below cancels the close.
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select ' End Case
                End If              ' End Edição
                ' The close is cancelled while any ErrorProvider mark remains. After a failed
                ' Gravar(0) the form therefore stays open. "No" clears the marks first, so it
                ' closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Promocao_Nome_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' ------------------------------------------------------------------------------------
        ' Rotina Disparada sempre que tiver uma Tecla Pressionada ao Sair de um Campo
        ' ------------------------------------------------------------------------------------
        Try
            ' DETERMINA AS AÇÕES PARA AS TECLAS DE ATALHO
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Every shortcut below acts only when Shift is not held, since e.Shift = 0
                ' compares the Boolean with False.
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus() ' Importante fazer o setfoco antes de houver interrupção por form novo chamado
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                '----- Verifica se Existe um Registro Aberto com Alterações Não Salvas
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then         ' Verifica se o Usuário tem´Permissão de Incluir ou Alterar Algo
                    If btn_Editar.Enabled = False Then                        ' Se Estiver Habilitado o Botão Editar, Então Não Existe Atualização Pendente
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_MATERIAIS_PROMOCAO_NOME", "CD_NOME_PROMOCAO", 0) Then
                            If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' A validation mark still showing stops the search, so the unsaved screen is not
                ' replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                frm_Nome = Me.Name

                ChamarTelaPesquisaProdutoPromocao()

                ' Runs after the modal dialog closes and loads whatever code is left in
                ' Codigo_Pesquisado.
                Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_MATERIAIS_PROMOCAO_NOME", "SEL_MATERIAIS_PROMOCAO_NOME")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared search form over SEL_MATERIAIS_PROMOCAO_NOME with code and description
    ''' columns. Codigo_Pesquisado is reset to 0 first, so no earlier code is carried into the
    ''' lookup.
    ''' </summary>
    Private Sub ChamarTelaPesquisaProdutoPromocao()

        frm_Nome = Me.Name

        'Efetua a Carga da Grade da frm_PesquisaPadraoPraticagem
        Codigo_Pesquisado = 0
        Dim params As New ParametrosPesquisa()
        params.tituloFormulario = "Pesquisa de Produtos em Promoção"

        params.AdicionarColunaGrid("Codigo Promoção", "CD_NOME_PROMOCAO", False, 120, True, False, DataGridViewContentAlignment.NotSet)
        params.AdicionarColunaGrid("Descrição Pomoção", "DS_NOME_PROMOCAO", True, 1100, True, True, DataGridViewContentAlignment.NotSet)

        'Informa qual da tabela que será utilizada na exportação do arquivo no excel 
        params.tabelaPesquisa = "SEL_MATERIAIS_PROMOCAO_NOME"

        'Informa o SQL da Pesquisa
        params.sqlPesquisa = "SELECT CD_NOME_PROMOCAO, DS_NOME_PROMOCAO FROM SEL_MATERIAIS_PROMOCAO_NOME "

        'Chama a Tela PesquisaPadraoPraticagem
        Dim selecao As New frmPesquisaPadraoPraticagem(params, 0)
        ' ShowDialog blocks until the search form closes, so Localizar in the caller runs only
        ' afterwards.
        selecao.ShowDialog()

    End Sub
    Private Sub frm_Materiais_Promocao_Nome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ------------------------------------------------------------------------------------
        ' Converte todas as teclas pressionadas em Maiúsculas e aciona a tecla tab
        ' ------------------------------------------------------------------------------------
        Try
            Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Materiais_Promocao_Nome_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ------------------------------------------------------------------------------------
        ' Carrega todas as Definições do Formulário antes do Mesmo ser Exibido
        ' ------------------------------------------------------------------------------------
        Try
            ' Must run before Novo(0) below. Controla_Botoes reads the X_INCLUIR, X_ALTERAR and
            ' X_EXCLUIR fields of TbPermissoes on every call.
            Get_Permissao_Usuario(TbPermissoes, Me)

            'Exibe os Títulos dos Botões no ToolTipText
            Dicas_BarraMenu(Me, bar_Menu)

            'Carrega os Avatares do Menu
            Carrega_Imagens()

            'Carrega as Configurações Definidas para o Formulario
            Carrega_Configuracoes_Formulario(Me)

            'Aplica a Cor de Fundo se Define quando o TXT tem o foco
            Cria_TxtFoco(Me)

            '-- Monta o ConjuntoADO com a origem dos Dados e estabele a conexão com a Tabela
            TbGenero.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount report the actual count, which Localizar and
            ' the code lookup rely on.
            TbGenero.CursorLocation = CursorLocationEnum.adUseClient

            ' On first load the designer leaves Novo and Editar enabled, so Novo(0) asks nothing
            ' and goes straight to new-record mode.
            Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Nome_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome.GotFocus
        ' ------------------------------------------------------------------------------------
        ' Trata quando o Campo recebe o foco
        ' ------------------------------------------------------------------------------------
        ComFocus(Me, txt_Nome, "Nome da Marca.", 0)
    End Sub

    Private Sub txt_Nome_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nome.LostFocus
        ' ------------------------------------------------------------------------------------
        ' Rotina Disparada sempre que o Campo perde o foco
        ' ------------------------------------------------------------------------------------
        SemFocus(Me, txt_Nome, 1)
    End Sub

    Private Sub txt_Nome_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nome.KeyPress
        ' ------------------------------------------------------------------------------------
        ' Aceita somente as Letras no Preechimento do Nome da Promoção
        ' ------------------------------------------------------------------------------------
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Nome_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nome.Validating
        ' ------------------------------------------------------------------------------------
        ' Trata a Validação do Preenchimento do Nome da Promoção
        ' ------------------------------------------------------------------------------------
        Try
            ' Verifica Mudança no campo, Cfe.Descrição do Campo
            If txt_Nome.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Nome.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, "O Nome da Promoção é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Called with an empty message once the name is filled, the counterpart of the
                ' call above.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Nome, String.Empty, Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            ' The braces are SendKeys syntax for a named key. KeyPreview is on, so the form's
            ' KeyDown handler receives the key, and mouse clicks and shortcuts share one code
            ' path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            ' frm_Chamou is set only when the search starts from the button. Localizar checks it
            ' before storing txt_DescCampo.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        ' ------------------------------------------------------------------------------------
        ' Evento disparado ao clicar no Botão 
        ' ------------------------------------------------------------------------------------
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_TextChanged(sender As Object, e As EventArgs) Handles txt_Nome.TextChanged

    End Sub

    Private Sub frm_Materiais_Promocao_Nome_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Opened from another screen with a code already chosen, the record is loaded
                    ' once the form is visible.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

#End Region

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ' ------------------------------------------------------------------------------------
        ' Trata quando o Campo recebe o foco
        ' ------------------------------------------------------------------------------------
        ComFocus(Me, txt_Codigo, "Código da Marca.", 0)
    End Sub

    ''' <summary>
    ''' Convert.ToInt32 on a Char gives its character code, e.g. "5" gives 53. Numeros's result is
    ''' turned back into a Char.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' ------------------------------------------------------------------------------------
        ' Aceita somente os Numeros no Preechimento do Codigo da Promoção
        ' ------------------------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        ' ------------------------------------------------------------------------------------
        ' Rotina Disparada sempre que o Campo perde o foco
        ' ------------------------------------------------------------------------------------
        Try
            SemFocus(Me, txt_Codigo, 1)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        ' ------------------------------------------------------------------------------------
        ' Trata a Validação do Código da Promoção, Verificando Existência do Registro
        ' ------------------------------------------------------------------------------------
        Try
            If txt_Codigo.Text = txt_DescCampo Then                                                 ' Se Não houve Mudança no campo Cfe.Descrição do Campo
                Exit Sub                                                 ' Então Nada a Fazer
            End If

            If IsNumeric(txt_Codigo.Text) Then
                ' A separate local recordset keeps the row loaded in TbGenero untouched during the
                ' existence check.
                Dim TbPesquisa As New ADODB.Recordset                                  ' Declara Conexão com a Tabela 
                Dim Sql As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With TbPesquisa
                    .ActiveConnection = CnBanco                                    ' Estabelece Conexão
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_NOME_PROMOCAO FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME WHERE (CD_NOME_PROMOCAO = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, Sql)
                    Sql = String.Empty
                    ' Only an existing code loads the record. An unknown code stays in the box for
                    ' a new record.
                    If .RecordCount > 0 Then                                              ' Se Houver Registro Localiza
                        Codigo_Pesquisado = .Fields("CD_NOME_PROMOCAO").Value
                        Localizar()
                    End If
                    .Close()
                End With
                TbPesquisa = Nothing                                                   ' Libera Conexão
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only for a record with a numeric code.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_DtValidade_GotFocus(sender As Object, e As EventArgs) Handles txt_DtValidade.GotFocus
        ComFocus(Me, txt_DtValidade, "Data de Validade da Promoção.", 0)
    End Sub

    Private Sub txt_DtValidade_LostFocus(sender As Object, e As EventArgs) Handles txt_DtValidade.LostFocus
        SemFocus(Me, txt_DtValidade, 1)
    End Sub

    Private Sub txt_DtValidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtValidade.KeyPress
        ' ------------------------------------------------------------------------------------
        ' Aceita somente Números Válidos 
        ' ------------------------------------------------------------------------------------
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtValidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtValidade.Validating
        Try
            ' DATA DE VALIDADE
            If txt_DtValidade.Text = "" Then
                ' An empty date is marked here. Gravar repeats the check with IsDate before
                ' saving.
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtValidade, "A Data de Inínio a Promoção é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf Trim(txt_DtValidade.Text) <> "" Then
                'VERIFICA SE A DATA DE VALIDADE É VÁLIDA SE NÃO FOR
                If Format_Data(txt_DtValidade, txt_DtValidade.Text) = False Then
                    ' When Format_Data returns False, e.Cancel keeps focus in the date field. An
                    ' empty field only gets the mark above and lets focus leave.
                    e.Cancel = True
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
