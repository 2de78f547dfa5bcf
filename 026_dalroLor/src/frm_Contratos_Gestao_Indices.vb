Imports ADODB
Imports System.ComponentModel
Imports System.Windows.Forms
''' <summary>
''' Screen for the contract indices. The state of btn_Editar doubles as the mode flag: disabled
''' means a record is being created or edited, enabled means one is only being viewed. The keyboard
''' handlers, the save prompts and the closing check all rely on this.
''' </summary>
Public Class frm_Contratos_Gestao_Indices
    ''' <summary>
    ''' Kept open for the life of the form. After Localizar it holds the loaded row, and Gravar
    ''' updates that row in place. It is closed only by Novo(2) and FormClosed.
    ''' </summary>
    Dim TbContratos_Gestao_Indices As New Recordset
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' These are screen snapshots used for the change history. A length of 1 means "no baseline
    ''' yet", so Controla_Botoes(4) writes no history on the first load after Novo or Cancelar.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    'Funcao para Ajustar os Botoes do Menu Superior
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' The status text plus DoEvents lets the screen repaint before the permission query
            ' blocks.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents() 'Usado para Atualizar itens na Tela antes do término do evento atual

            With TbPermissoes
                ' ************************************************************************************************************************************************************************
                ' Esta rotina é usada para verificar e Definir os Botões e Bloquear Campos que o Usuario não terá acesso
                ' ************************************************************************************************************************************************************************
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Ds_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ds_Sql)

                Ds_Sql = String.Empty

                ' The form counts as read-only only when all three of X_INCLUIR, X_EXCLUIR and
                ' X_ALTERAR are False. Having any one of them keeps the normal title.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA" 'Em Caso de Somente Leitura, Coloco Esta Informação no Formulário
                End If
            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    'Funcao para Carregar as Imagens nos Botes de Acordo Tabela de Menus
    Private Sub Carrega_Imagens()
        Try
            ' Images come by fixed position from frm_Principal.img_Menus, so that list must keep
            ' this order. If an index is missing, the catch stops the loop there: earlier buttons
            ' get new images and later ones keep their designer images.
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
            ' Index 96 means img_Menus must hold at least 97 images, or the history button keeps
            ' its designer image.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Funcao para Ajustar os Botoes do Menu Superior
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents() 'Usado para Atualizar itens na Tela antes do término do evento atual
            ' A read-only user (no include, delete or alter) gets every editing button turned off
            ' whatever Comando is. The jump to Sair also skips the history snapshot of case 4.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Habilita_Campo mode 1 is used wherever editing is allowed and mode 2 wherever it
                ' is not.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo Sair
            End If
            Select Case Comando
                Case 1 'Novo/Cancelar()
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        ' Delete is enabled in new mode on purpose. Excluir on a record with no
                        ' numeric code asks "Cancelar Cadastro?", so this button discards an
                        ' unsaved new record.
                        btn_Excluir.Enabled = True 'Alterado em 03/07/2023
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False 'Alterado em 03/07/2023
                    End If
                    ' Clearing both snapshots stops the next loaded record from being compared
                    ' with the record shown before.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    frm_Principal.ErrorProvider.Clear() 'Limpar os erros
                Case 3 'Editar
                    ' Without X_ALTERAR this case changes nothing, and the buttons keep their
                    ' view-mode state.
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
                ' This runs after every successful Localizar, including the reload at the end of
                ' Gravar.
                Case 4 'Pesquisar & Outros
                    Call Habilita_Campo(2, Me)
                    ' In view mode Novo follows X_INCLUIR and Editar follows X_ALTERAR. Delete is
                    ' only offered after entering edit mode (case 3) with X_EXCLUIR.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    ' Example: record 5 loads, giving snapshot A with no history since the
                    ' baseline is empty. The user edits and saves, and the reload gives snapshot
                    ' B. Both B and A are passed to Grava_Vetor_Dados_Tela under code 5, and B
                    ' becomes the new baseline.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO_INDICES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
' Reached normally and by the read-only jump, so the status text is always reset.
Sair:
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Rotina para Imprimir o Relatório de acordo com o Código do Registro Selecionado
    Private Sub Relatorio()
        Try
            ' The report filters on the code shown, so an unsaved new record is saved first. If
            ' validation stops the save, the code stays non-numeric and no report is opened.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then 'Alterado em 27/06/2023
                ' Disabled Editar means edit mode, so the unsaved changes are offered for saving
                ' before printing.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            'Fim da Rotina de Salvar
                        Case MsgBoxResult.No
                    End Select
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Restricts the report to the CD_INDICE currently on screen.
            Ds_Formula_Relatorio = "{SEL_CONTRATOS_GESTAO_INDICES.CD_INDICE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Regiao.lay", "RELAÇÃO DE REGIÕES CADASTRADAS.", "Relatório de Regiões Cadastradas", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Alterar o Conteúdo do Campo
    Private Sub Alterar()
        Try
            ' The shortcut key reaches here even when the button is disabled, so the button's
            ' Enabled state serves as the permission check. Excluir, Gravar and Novo use the same
            ' guard.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Adicionada em 30/05/2023
    'Funcao para Realizar o Cancelamento do Que foi Editado
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database, which throws away the edits. A new
            ' record is cleared and stays in new mode.
            If IsNumeric(lbl_Cod.Text) Then
                ' Codigo_Pesquisado is the shared input of Localizar, which resets it to 0 after
                ' use.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
                Exit Sub
            End If
            Call Type_Cast(Me) 'Limpa os Campos e Type
            Call Controla_Botoes(1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Funcao para Excluir o Registro que está na tela
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A numeric code means a stored row, which is deleted. Otherwise only the unsaved new
            ' entry is discarded. DefaultButton2 makes No the default, so Enter does not confirm.
            If IsNumeric(lbl_Cod.Text) Then
                'Pergunta: Confirmação de Exclusão
                'Regra alterada em 09/09/2019
                Select Case MsgBox("Confirma Exclusão da Moeda : " & txt_Moeda.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                    Case MsgBoxResult.No
                        Exit Sub
                End Select
                Call Loading_Inicia(False)
                Deleta_Dados("TBL_CONTRATOS_GESTAO_INDICES", "(CD_INDICE = " & lbl_Cod.Text & ")")
            Else
                'Pergunta: Cancelar Cadastro Novo
                Select Case MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                    Case MsgBoxResult.No
                        Exit Sub
                End Select
            End If
            ' Novo(2) also closes the recordset, so the deleted row is not kept for the next save.
            Call Novo(2)
            Call Loading_Fim(False)
            If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Funcao para Salvar as Informacoes da Moeda
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send("{TAB}") 'Para Forçar Action On Exit nos Campos a Serem Validados
            '*********************************************************************
            'Validacao dos Campos Obrigatórios
            '*********************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Validacao Obrigatória de Campos
            If Trim(txt_Moeda.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nome da Região é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Verificacao de Erros Apresentados nos Campos
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any ErrorProvider message on the form blocks the save, not only the
                ' mandatory-name check above.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '*********************************************************************
            'Rotina de Inclusão e Alteração de Registros
            '*********************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents() 'Usado para Atualizar itens na Tela antes do término do evento atual

            Call Loading_Inicia(False)
            With TbContratos_Gestao_Indices
                Dim Ds_Sql As String = ""
                ' With the recordset closed, an empty recordset is opened: CD_INDICE = 0 returns
                ' no rows, only the columns needed for AddNew. An open recordset with a numeric
                ' code is the row loaded by Localizar and is updated directly.
                If .State = 0 Then
                    Ds_Sql = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_INDICES WHERE (CD_INDICE = 0)"
                    .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_Sql = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    Ds_Sql = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_INDICES WHERE (CD_INDICE = 0)"
                    .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_Sql = String.Empty
                End If
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    ' The creator is written only on insert, so editing keeps the original
                    ' CD_USUARIO. CD_USUARIOAT is overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario 'Grava o Id do Usuário que está Cadastrando
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario 'Grava o Id do Usuário que está Atualizando

                .Fields("DS_INDICE").Value = txt_Moeda.Text
                ' Stores the combo position, not the text: Diário=0, Mensal=1, Semanal=2,
                ' Bimestral=3, Trimestral=4, Anual=5, and -1 when nothing is selected. Localizar
                ' maps it back by position, so reordering the designer items changes the meaning
                ' of stored rows.
                .Fields("CD_TIPO").Value = cmb_Tipo.SelectedIndex
                If txt_Moeda_Singular.Text <> "" Then
                    .Fields("DS_FONTE").Value = txt_Moeda_Singular.Text
                Else
                    .Fields("DS_FONTE").Value = System.DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4) 'Usado para Manter a Data da Última Atualização
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            'Carrega o Código do Registro Gravado
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = TbContratos_Gestao_Indices.Fields("CD_INDICE").Value
            ' The new CD_INDICE is read back after Update. The reload then shows the stored
            ' values, such as dates and logins, and records the history snapshot.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Drops any pending AddNew or field changes so the recordset is not left in the middle
            ' of an edit for the next save.
            If TbContratos_Gestao_Indices.State = 1 AndAlso Not TbContratos_Gestao_Indices.BOF AndAlso Not TbContratos_Gestao_Indices.EOF Then TbContratos_Gestao_Indices.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Localizar as Informacoes da Moeda a partir do Código Passado
    Private Sub Localizar()
        Try
            ' Zero means nothing to load, and the screen is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me) 'Limpa os Campos e Type

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents() 'Usado para Atualizar itens na Tela antes do término do evento atual

            Call Loading_Inicia(False)
            With TbContratos_Gestao_Indices

                ' State 1 is adStateOpen. The previous query is closed before reopening.
                If .State = 1 Then .Close()

                'Busca e Recebe Dados do Usuario com Inner Join com Outra Tabela
                Dim Ds_Sql As String = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_INDICES WHERE (CD_INDICE = " & Codigo_Pesquisado & ")"
                .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after use so a later call cannot reload this code by accident.
                Codigo_Pesquisado = 0 'Zera o codigo pesquisado para não bugar o sistema na proxima operacao

                Ds_Sql = String.Empty

                ' If the row is not found, the screen stays cleared and the buttons are not reset.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                'Campos exclusivos desta Tabela
                If IsNumeric(.Fields("CD_INDICE").Value) Then lbl_Cod.Text = .Fields("CD_INDICE").Value

                If Not IsDBNull(.Fields("DS_INDICE").Value) Then txt_Moeda.Text = .Fields("DS_INDICE").Value

                If Not IsDBNull(.Fields("DS_FONTE").Value) Then txt_Moeda_Singular.Text = .Fields("DS_FONTE").Value

                ' Data de Cadastro do Movimento
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                ' Data de Replicação do Movimento
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' A null CD_TIPO makes Convert.ToInt32 throw. The load then ends in the catch
                ' after the fields are filled, but before the logins and the buttons are updated.
                cmb_Tipo.SelectedIndex = Convert.ToInt32(.Fields("CD_TIPO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents() 'Usado para Atualizar itens na Tela antes do término do evento atual

                'Nome Completo do Usuário que Cadastrou e Atualizou o Registro
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With
            ' Besides the buttons, this takes the history snapshot for the record just loaded.
            Call Controla_Botoes(4) 'Pesquisar e Outros atualiza a Barra de Dados do Menu
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Dando um Novo Código para Incluir
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents() 'Usado para Atualizar itens na Tela antes do término do evento atual
            ' Comando 0 is the user's request and also the call from Load. Comando 2 comes after a
            ' delete or discard.
            If Comando = 0 Then 'Comando zero significa que foi dado um clique no botão de Novo
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then 'Significa que o Botão estava em Modo de Edição
                    'Pergunta: Salvar Registro?
                    Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0) 'Botão Salvar Clicado: Grava o registro antes de Adicionar Novo.
                    End Select
                End If
            End If
            If Comando = 2 Then
                ' Closing here makes the next Gravar open a fresh empty recordset (State 0).
                If TbContratos_Gestao_Indices.State = 1 Then TbContratos_Gestao_Indices.Close()
            End If
            Call Type_Cast(Me) 'Limpa os Campos e Type
            Call Controla_Botoes(1) 'Novo/Cancelar
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Fechar o Formulário e Liberar os Recursos da Memória
    Private Sub frm_Contratos_Gestao_Indices_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Recordsets are closed before being released, and only if open, since Close on a
            ' closed recordset raises an error.
            If TbContratos_Gestao_Indices.State = 1 Then TbContratos_Gestao_Indices.Close()
            TbContratos_Gestao_Indices = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Fecha o Formulário quando pressiona Esc
    Private Sub frm_Contratos_Gestao_Indices_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with X_ALTERAR who are in edit mode are asked. Everyone else closes
            ' without a prompt.
            If TbPermissoes.Fields("X_Alterar").Value = True Then 'Alterado em 24/07/2019
                If btn_Editar.Enabled = False Then 'Significa que o Botão estava em Modo de Edição
                    ' DefaultButton3 makes Cancel the default, so Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0) 'Botão Salvar Clicado: Grava o registro antes de Adicionar Novo.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed straight away
                            ' on No.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Closing is refused while any field shows an error. This includes Yes when Gravar
                ' stopped on validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Responsável para Pressionar as Teclas de Atalhos
    Private Sub frm_Contratos_Gestao_Indices_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            'Botões de Ações da Pagina
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                'Verifica se Foi Alterado Algum Registro e Pergunta se vai Salvar Caso Positivo
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then 'Alterado em 27/06/2023
                    If btn_Editar.Enabled = False Then 'Significa que o Botão estava em Modo de Edição
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTRATOS_GESTAO_INDICES", "CD_INDICE", 0) Then
                            Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title)
                                Case MsgBoxResult.Yes
                                    Call Gravar(0) 'Botão Salvar Clicado: Grava o registro antes de Adicionar Novo.
                                Case MsgBoxResult.No
                                    frm_Principal.ErrorProvider.Clear()
                            End Select
                        End If
                    End If
                End If
                ' Opening the search is refused while the screen still has validation errors.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name & "_Indices" 'Nome do Formulário que Chamou a Pesquisa; Caso seja este modulo cancela a Ação da rotina de pesquisa
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)
                ' If the search left Codigo_Pesquisado at 0, Localizar returns without touching
                ' the screen.
                Call Localizar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus is moved before Cancelar so the name field takes the focus again after the
                ' reload or clear.
                If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
                Call Cancelar() 'Limpa os Campos e deixa preparado para outra Ação; Usado para Cancelar
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_INDICES", "SEL_CONTRATOS_GESTAO_INDICES")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Movimenta entre Campos a Partir do Enter
    Private Sub frm_Contratos_Gestao_Indices_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press goes to Enter_Tab. The name field also filters its characters
            ' through Letras.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Carrega as Configurações Iniciais do Formulário após Carregado
    Private Sub frm_Contratos_Gestao_Indices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Parte Visual
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            '*********************************************************************
            'Lista de Campos Selecionados
            '*********************************************************************
            With TbContratos_Gestao_Indices
                ' Set once here. Gravar and Localizar open the recordset with no connection
                ' argument and depend on it.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            '*********************************************************************
            Call Novo(0) 'Usado para carregar o Registro antes da Edição
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Focando o Campo ao Ganhar Foco
    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Nome da Moeda no Plural.", 0) 'Usado para Retornar o Evento Anterior ao GotFocus
    End Sub
    'Tiro o Foco do Campo Selecionado
    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1) 'Deixa o fundo Branco como Padão para o Objeto em Questão
    End Sub
    'Usado para Evitar que a Tecla Enter seja valida neste campo
    Private Sub txt_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    'Validando o que foi digito e a Modificação realizada
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub
            'Validacao Obrigatória de Campos.
            If Trim(txt_Moeda.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nome da Moeda no Plural é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    'Botao Principais do Menu 
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each button sends its shortcut key, so clicks and keys share the same KeyDown path
            ' and its guards.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Set only for a click. Pressing the search key directly leaves frm_Chamou unchanged.
            frm_Chamou = Me.Name 'Usado para Iniciar a Pesquisa de pois que Este formulario estará aberto
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Moeda.TextChanged
    End Sub
    Private Sub frm_Contratos_Gestao_Indices_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            'Toda vez que o Formulário é Aberto Sem estar em Modo Novo Registro Isto é exibido na Barra de Usuários
            Select Case frm_Nome
                ' When the form is opened from another screen with a preset code, that record is
                ' loaded after Shown. This replaces the empty new record made by Load.
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar() 'Localizar o Código que foi Enviado no Load do Formulário
            End Select
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_Singular_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda_Singular.GotFocus
        Call ComFocus(Me, txt_Moeda_Singular, "Nome da Moeda no Singular.", 0) 'Usado para Retornar o Evento Anterior ao GotFocus
    End Sub
    Private Sub txt_Moeda_Singular_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda_Singular.LostFocus
        Call SemFocus(Me, txt_Moeda_Singular, 1) 'Deixa o fundo Branco como Padão para o Objeto em Questão
    End Sub

    Private Sub btn_Detalhamento_Cotacao_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Historico_Indices.Click
        Try
            ' The history screen needs a stored code, so a new record is saved first. If the save
            ' fails, it is not opened.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            'Fim da Rotina de Salvar
                        Case MsgBoxResult.No
                    End Select
                End If
            End If
            Call Centra_Detalhamento(frm_Contratos_Gestao_Indices_Historicos, 1)
            ' The record is reloaded from the database once the history screen call returns.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Implementada rotina com Base no Requisito 31690 de 29/05/2023
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Opens the change log only for a record that already has a numeric code.
        If IsNumeric(lbl_Cod.Text) Then 'Só chama o Form caso uma Requisição Já Tenha sido Selecionada
            'Faz o Direcionamento do Form que chamou o LOG
            frm_Nome = Me.Name 'Rotina de Validação para Sair do Sistema ou do Form que Chamou
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
            '*******************************************************************************************
        End If
    End Sub
End Class
