' Maintains the ICMS base-reduction tables stored in TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS,
' each with a description, four reduction percentages (exits and entries, for contributors and
' non-contributors) and notes. Toolbar buttons do not act directly: they send the configured
' shortcut key, and the KeyDown handler routes each key to Novo, Gravar, Alterar, Excluir,
' Cancelar, Relatorio or the search-then-Localizar path. Localizar reads a record from the SEL_
' view into the controls through TbGrupo. Gravar writes back through that same recordset and then
' calls Localizar again. Controla_Botoes sets field and button states from the permission row in
' TbPermissoes, so Load must fill TbPermissoes and give TbGrupo its connection before anything
' else runs. "Editing" is detected everywhere by btn_Editar being disabled.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Bibliotecas

Public Class frm_Materiais_Reducao_Base_Calculo_ICMS

#Region "Variaveis"
    ''' <summary>
    ''' Recordset shared by Localizar (open on the view row being shown), Gravar (writes through it)
    ''' and Novo(2) (closes it). Its connection and client cursor are set once in Load.
    ''' </summary>
    Dim TbGrupo As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, with the X_INCLUIR, X_ALTERAR and X_EXCLUIR flags.
    ''' Controla_Botoes, Relatorio, KeyDown and FormClosing read it without checking that it is
    ''' open.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Snapshots of the screen values taken in Controla_Botoes(4). ReDim x(0) gives a one-element
    ''' array, and Length 1 is treated as "no previous snapshot".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Opens the permission row for this form name and user code into TbPermissoes. If none of the
    ''' three permission flags is set, it marks the window title as read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'verificando se o usuário possui permissão de incluir novos Grupos, para poder habilitar
            'o botão novo...
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' The client-side cursor is set before opening, so the row can be read freely
            ' afterwards.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter is built from the form's Name and the global user code. For user 7 it
            ' reads "... WHERE (DS_NOMEFORM = 'frm_Materiais_Reducao_Base_Calculo_ICMS') AND
            ' (CD_CODUSUARIO = 7)".
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            'se o operador não tiver permissão para alterar, somente visualizar os dados, então vou
            'desabilitar todos os campos do formulário...
            If TbPermissoes("X_INCLUIR").Value = False And _
                TbPermissoes("X_EXCLUIR").Value = False And _
                TbPermissoes("X_ALTERAR").Value = False Then

                ' The suffix is appended, so repeated calls would add it again.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Copies icons from the main form's shared ImageList by fixed index, so the buttons match the
    ''' rest of the application. An index beyond the list raises an exception, which is then
    ''' reported through Trata_Erros.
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

            ' The history button uses index 96, far past the standard 0–9 toolbar icons.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the screen state: 1 after Novo/blank form, 3 when Alterar starts editing, 4
    ''' after Localizar has shown a record. Any other value only updates the status text. When the
    ''' user lacks all three rights, the Comando value is ignored and everything is locked.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            'se o operador nao possuir permissao de inclusao, alteracao, ou exclusao desabilita todos
            'os botoes...
            If TbPermissoes("X_INCLUIR").Value = False And _
                TbPermissoes("X_EXCLUIR").Value = False And _
                TbPermissoes("X_ALTERAR").Value = False Then


                ' Habilita_Campo is called with 2 wherever the fields must be locked and with 1
                ' wherever editing is allowed.
                Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                ' Only reached when at least one of include, delete or alter is granted. Each case
                ' still checks its own specific right.
                Select Case Comando
                    Case 1   'se o botao clicado foi o novo
                        If TbPermissoes("X_INCLUIR").Value = True Then

                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        'Limpa o Vetor de Dados Anterior
                        ReDim Vetor_Dados_Atual(0)
                        ' Resetting both snapshots to one element makes the next Case 4 skip
                        ' Grava_Vetor_Dados_Tela, because Length 1 is not > 1. A freshly created
                        ' record therefore has no earlier snapshot to compare against.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    Case 3  'comando editar
                        ' Without X_ALTERAR, nothing changes here, so btn_Editar stays enabled and
                        ' the form stays in view mode.
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 '##comando localizar

                        ' After a record is displayed, the fields are locked and btn_Salvar is
                        ' disabled. Gravar and Novo rely on this: a successful save ends in
                        ' Localizar, which calls this case and turns btn_Salvar off.
                        Procedures.Habilita_Campo(2, Me)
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
                        frm_Principal.ErrorProvider.Clear()
                        ' Captures the values now on screen. After Gravar, this is the saved
                        ' state.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        ' When an earlier snapshot exists (from a previous Localizar since the
                        ' last Novo), the table name, current code and both snapshots are passed
                        ' to Grava_Vetor_Dados_Tela. For example, load record 5, edit and save:
                        ' Anterior holds the values before the edit and Atual the values after it.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next Localizar.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the report for the record on screen, saving it first when needed, because the report
    ''' filter uses lbl_Cod.
    ''' </summary>
    Private Sub Relatorio()
        Try
            'se não possuir codigo ainda o usuario esta querendo salvar antes de imprimir
            If IsNumeric(lbl_Cod.Text) = False Then
                ' An unsaved record has no code to filter on. If Gravar fails validation or is
                ' blocked, lbl_Cod stays non-numeric and the report is abandoned.
                Gravar(0)
                'se apos tentativa de gravação o operador não confirmar retorna
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            Else
                'verificando se o usuário possui permissão de alterar o Grupo, para poder habilitar
                'o botão de gravar...
                If TbPermissoes("X_ALTERAR").Value = True Then
                    'Se o botão Gravar estiver habilitado quer dizer que o usuário fez uma alteração no
                    'Grupo, assim sendo irei perguntar se ele deseja salvar o registro antes de
                    'emitir o relatório de Grupos
                    If btn_Editar.Enabled = False Then
                        ' Asked only when in edit mode (btn_Editar disabled) and the user may
                        ' alter. Answering No prints the values already stored in the database,
                        ' not the unsaved edits.
                        If MsgBox("Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.YesNo), My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Shared report formula. For code 12 it becomes
            ' "{SEL_MATERIAIS_GRUPO.CD_TABELA_REDUCAO} = 12".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_GRUPO.CD_TABELA_REDUCAO} = " & lbl_Cod.Text

            Procedures.Centra_Relatorio("rel_Materiais_Grupo.lay", "RELAÇÃO DE GRUPOS CADASTRADOS.", "Relatório de Grupos Cadastrados", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the shown record into edit mode.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' The shortcut key reaches this method even when the button is disabled, so the
            ' button's enabled state acts as the guard.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)

            If txt_Descricao.Enabled = True Then
                txt_Descricao.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards unsaved changes. A saved record is reloaded from the database; an unsaved one is
    ''' cleared back to a blank new form.
    ''' </summary>
    Private Sub Cancelar()
        Try
            'para cancelar  irei rechamar a rotina de exibição para apresentar na tela todas as informações
            'do último usuário que estava “Em Alteração”...
            If IsNumeric(lbl_Cod.Text) Then
                ' Localizar reads its code from this shared variable and resets it to 0
                ' afterwards.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                ' Re-initialises the controls, the same first step Novo uses.
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shown record after confirmation, or abandons an unsaved new record, then leaves
    ''' a blank form.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then


                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Tabela de Redução : " & txt_Descricao.Text & "?", _
                 MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Procedures.Loading_Inicia(False)
                ' Deletes by primary key from the base table, not the view used by Localizar.
                Procedures.Deleta_Dados("TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS", "(CD_TABELA_REDUCAO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", _
                    MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Comando 2 closes TbGrupo, so the next Gravar opens a fresh empty set instead of
            ' updating the deleted row.
            Novo(2)

            If txt_Descricao.Enabled = True Then
                txt_Descricao.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the form. It appends a new row when lbl_Cod has no code, otherwise it
    ''' updates the row TbGrupo is positioned on, then reloads the record through Localizar. Comando
    ''' is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            ' A disabled Salvar means the form is not editable, and the shortcut key must not
            ' bypass that.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the current control so its Validating handler runs and updates the
            ' ErrorProvider. The DoEvents below lets the queued keystroke be processed before the
            ' error check.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'validando a descrição
            If Trim(txt_Descricao.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome do Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'verficando se existe algum erro de validação no formulário antes de tentar gravar...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any error left on the shared ErrorProvider blocks the save. btn_Salvar stays
                ' enabled, which callers like Novo use to detect the failure.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' When TbGrupo is closed (new record, or after Novo(2)), it opens a query that matches
            ' CD_TABELA_REDUCAO = 0. Only the field layout is needed, for AddNew. Open uses cursor
            ' type 2 and lock type 2, ADO's dynamic cursor and pessimistic lock.
            Procedures.Loading_Inicia(False)
            With TbGrupo
                If .State = 0 Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS WHERE (CD_TABELA_REDUCAO = 0)"
                    .Open(SQL, , 2, 2)
                    SQL = String.Empty
                End If


                'se nao houve id entao adicionando novo...
                If Not IsNumeric(lbl_Cod.Text) Then
                    ' CD_USUARIO is set only on insert, while CD_USUARIOAT below is written on
                    ' every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                'atualização dos campos...
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TABELA_REDUCAO").Value = txt_Descricao.Text
                ' CDbl throws on empty or non-numeric text. The Catch then cancels the pending
                ' edit, so every percentage box must hold a number before saving.
                .Fields("NR_PERC_DESCONTO_SAIDAS_CONTRIBUINTE").Value = CDbl(txt_Percentual_Desconto_Saidas_Contribuinte.Text)
                .Fields("NR_PERC_DESCONTO_SAIDAS_NAO_CONTRIBUINTE").Value = CDbl(txt_Percentual_Desconto_Saidas_Nao_Contribuinte.Text)
                .Fields("NR_PERC_DESCONTO_ENTRADAS_CONTRIBUINTE").Value = CDbl(txt_Percentual_Desconto_Entradas_Contribuinte.Text)
                .Fields("NR_PERC_DESCONTO_ENTRADAS_NAO_CONTRIBUINTE").Value = CDbl(txt_Percentual_Desconto_Entradas_Nao_Contribuinte.Text)
                .Fields("DS_OBS").Value = txt_OBS.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                'atualiza um novo
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'se nao possui codigo atual entao atualiza o codigo com o ultimo id cadastrado na tabela
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A new row's code is fetched from the table's identity value after Update, then
                ' shown in lbl_Cod.
                lbl_Cod.Text = Busca_Identity("DBO.TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS")
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading runs Controla_Botoes(4), which locks the fields, disables btn_Salvar and
            ' records the change snapshots.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. CancelUpdate is attempted only when the recordset is open
            ' and positioned on a row.
            If TbGrupo.State = 1 AndAlso Not TbGrupo.BOF AndAlso Not TbGrupo.EOF Then TbGrupo.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado into the controls, then
    ''' switches to view mode. A value of 0 means no record was chosen, for example when the search
    ''' was closed without a selection.
    ''' </summary>
    Private Sub Localizar()
        Try

            'Verificando se existe algum registro na variável codigo pesquisado, se não existir irei sair fora
            If Codigo_Pesquisado = 0 Then Exit Sub

            'retirando bloqueio de campos e desbloqueando botões
            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)
            With TbGrupo
                'verificando se a variável ja esta aberta, se estiver entao fechando para recriar com os parâmetros atualizados...
                If .State = 1 Then .Close()

                ' Reads from the SEL_ view, which adds fields such as DS_LOGIN and DS_LOGINAT that
                ' are not in the base table. Gravar then updates through this same open recordset.
                Dim SQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS WHERE (CD_TABELA_REDUCAO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , 2, 2)


                ' Cleared right after use so a later call, such as after a cancelled search, does
                ' not reload the same record.
                Codigo_Pesquisado = 0

                SQL = String.Empty

                ' Each control is assigned only when its field is non-null or valid. Otherwise it
                ' keeps the value Type_Cast just reset it to.
                If .RecordCount > 0 Then


                    'CÓDIGO TABELA REDUCAO
                    If IsNumeric(.Fields("CD_TABELA_REDUCAO").Value) Then lbl_Cod.Text = .Fields("CD_TABELA_REDUCAO").Value


                    'descrição da Tabela Redução...
                    If IsDBNull(.Fields("DS_TABELA_REDUCAO").Value) = False Then txt_Descricao.Text = .Fields("DS_TABELA_REDUCAO").Value


                    'observações diversas...
                    If IsDBNull(.Fields("DS_OBS").Value) = False Then txt_OBS.Text = .Fields("DS_OBS").Value

                    'data de cadastro...
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                    'data de atualização...
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value


                    'percentual de redução saídas contribuinte
                    If IsNumeric(.Fields("NR_PERC_DESCONTO_SAIDAS_CONTRIBUINTE").Value) Then txt_Percentual_Desconto_Saidas_Contribuinte.Text = .Fields("NR_PERC_DESCONTO_SAIDAS_CONTRIBUINTE").Value

                    'percentual de redução saídas não contribuinte
                    If IsNumeric(.Fields("NR_PERC_DESCONTO_SAIDAS_NAO_CONTRIBUINTE").Value) Then txt_Percentual_Desconto_Saidas_Nao_Contribuinte.Text = .Fields("NR_PERC_DESCONTO_SAIDAS_NAO_CONTRIBUINTE").Value


                    'percentual de redução entradas contribuinte
                    If IsNumeric(.Fields("NR_PERC_DESCONTO_ENTRADAS_CONTRIBUINTE").Value) Then txt_Percentual_Desconto_Entradas_Contribuinte.Text = .Fields("NR_PERC_DESCONTO_ENTRADAS_CONTRIBUINTE").Value

                    'percentual de redução entradas não contribuinte
                    If IsNumeric(.Fields("NR_PERC_DESCONTO_ENTRADAS_NAO_CONTRIBUINTE").Value) Then txt_Percentual_Desconto_Entradas_Nao_Contribuinte.Text = .Fields("NR_PERC_DESCONTO_ENTRADAS_NAO_CONTRIBUINTE").Value


                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()


                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If


                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                Else
                    ' When no row matches, the form is left with the reset controls and the
                    ' previous button states, because Controla_Botoes(4) is skipped.
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End With
            'controle de campos em Localizar()
            Controla_Botoes(4)
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user or Load request and may first offer to save. Comando 2 comes from
    ''' Excluir and closes TbGrupo. Both then clear the form and set the new-record button state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Only the user path is guarded by btn_Novo and prompts to save, because Excluir has
            ' already confirmed.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                'Antes da Inserção do Novo Registro, nós damos a opção ao Operador de Gravar o Atual
                'caso o mesmo tenha feito uma alteração sobre o Registro Atual...
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.YesNo), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A failed save leaves btn_Salvar enabled or errors on the provider.
                        ' Exiting here keeps the unsaved data on screen instead of wiping it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If

            End If
            If Comando = 2 Then
                ' With the recordset closed, the next Gravar opens an empty set and appends a row.
                If TbGrupo.State = 1 Then TbGrupo.Close()
            End If

            'inicializo as variáveis...
            Procedures.Type_Cast(Me)

            'controle de campos em Novo
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Releases both recordsets and the form's registration when the window closes.
    ''' </summary>
    Private Sub frm_Materiais_Reducao_Base_Calculo_ICMS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbGrupo.State = 1 Then TbGrupo.Close()
            TbGrupo = Nothing


            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing


            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher. Toolbar clicks send the same configured keys, so every action goes
    ''' through here. Each branch fires only when Shift is not held and stops after its action.
    ''' </summary>
    Private Sub frm_Materiais_Reducao_Base_Calculo_ICMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            'Novo
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                ' Handled stays False, so the key is not marked as consumed.
                e.Handled = False
                Novo(0)
                If txt_Descricao.Enabled = True Then
                    txt_Descricao.Focus()
                End If
                Exit Sub
            End If

            'salvar
            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            'pesquisar
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                'se as informações já foram salvas então irei retirar o Provider
                'condicao adicionada para que só perguntem ao usuário se ele deseja salvar o
                'registro antes de pesquisar outro caso ele possua permissão de ALTERAR o registro...
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then

                        ' DefaultButton2 makes No the default. Answering No clears the errors so
                        ' the check below does not block the search.
                        If MsgBox("Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2), My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                'não possuindo erros pode fazer a Pesquisa
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' Tells the search form which screen opened it. The search is expected to leave
                ' the chosen code in Codigo_Pesquisado for Localizar.
                Variaveis.frm_Nome = Me.Name
                'faz a pesquisa
                Procedures.Centra_Pesquisa(frm_PesqMateriais_Reducao_Base_Calculo_ICMS, "frm_Materiais_Reducao_Base_Calculo_ICMS", False, False)

                'chama o registro pesquisado
                Localizar()

                Exit Sub
            End If

            'imprimir
            If e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            'Editar
            If e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            'excluir
            If e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If


            'Cancelar
            If e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus moves to the description before Cancelar runs.
                If txt_Descricao.Enabled = True Then
                    txt_Descricao.Focus()
                End If

                Cancelar()
                Exit Sub
            End If

            'Informação sobre os campos de tabelas do sistema 
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS", "SEL_MATERIAIS_REDUCOES_BASE_CALCULO_ICMS")
                Exit Sub
            End If

            'fechar
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press reaching the form is passed to Procedures.Enter_Tab.
    ''' </summary>
    Private Sub frm_Materiais_Reducao_Base_Calculo_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Descricao.GotFocus
        Try
            Procedures.ComFocus(Me, txt_Descricao, "Nome da Grupo.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever Letras returns for it.
    ''' </summary>
    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Descricao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Descricao.LostFocus
        Try
            Procedures.SemFocus(Me, txt_Descricao, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maintains the required-field error on the description.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Descricao.Validating
        Try
            'somente irei validar o campo se o valor dele foi alterado...
            If txt_Descricao.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' A blank description sets the error. Any other text sets an empty message, which
            ' clears the error for this control.
            If Trim(txt_Descricao.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome do Grupo é Obrigatório.", _
                             ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "", _
                             ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

#Region "Botões"
    ''' <summary>
    ''' The button sends its configured shortcut key, so the click follows the same KeyDown path and
    ''' guards as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Search also records this form in frm_Chamou before sending the key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Lets another screen open this form on a specific record. When frm_Nome is "CHAMOU_CADASTRO"
    ''' and a code is pending in Codigo_Pesquisado, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Materiais_Reducao_Base_Calculo_ICMS_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then Localizar()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads permissions, menu tips, icons, saved layout and focus boxes, then starts on a blank
    ''' new record.
    ''' </summary>
    Private Sub frm_Materiais_Reducao_Base_Calculo_ICMS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Realiza a verificação se o usuário possui permissão para alterar o cadastro de Grupo
            'caso não possua os campos e controles ativados no formulário serão somente para leitura
            'Rotina para a criação das Dicas do Menu
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            'Colocando as Imagens disponíveis no ImageList dentro dos Botãos do Menu...
            Carrega_Imagens()

            'carrega as configurações da tela
            Procedures.Carrega_Configuracoes_Formulario(Me)

            'Procedimento para a criação dos textbox de foco
            Procedures.Cria_TxtFoco(Me)

            ' The connection and client cursor are set here, before the first Localizar or Gravar
            ' opens TbGrupo.
            With TbGrupo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Goes through the user path of Novo, so it depends on btn_Novo's initial enabled
            ' state.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Users with X_Alterar who are editing are asked whether to save. The close is cancelled if
    ''' they choose Cancel or if validation errors remain. Users without that right close without
    ''' any prompt.
    ''' </summary>
    Private Sub frm_Materiais_Reducao_Base_Calculo_ICMS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'verificando se o operador possui permissão pra gravar os dados... para poder perguntar
            ' se o operador deseja salvar os dados que estão na tela antes de Fechá-la...

            If TbPermissoes("X_Alterar").Value = True Then

                'se estiver com os dados íntegros com o banco então não faço nada,
                ' porém se houve alteração nos dados ainda não gravados então
                ' vou perguntar se o operador deseja salvá-los antes de sair da tela, se
                'ele responder que sim entao irei gravá-los e permitir que ele saia
                'da tela...
                If btn_Editar.Enabled = False Then

                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", _
                                        MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            'abortando a fechadura caso o operador opte por cancelar as informações...
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' If this save fails, its errors stay on the provider and the check
                            ' after the Select cancels the close.
                            Gravar(0)
                        Case MsgBoxResult.No
                            ' Clearing the errors lets the final check allow the close when the
                            ' user discards the changes.
                            frm_Principal.ErrorProvider.Clear()

                            'se ele optar por não gravar então freio o fechamento do formulário para que outras
                            'ações de fechamento possam ser tomadas... se houverem
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                'VERIFICANDO SE EXISTE ERRO DE VALIDAÇÃO NO FORMULÁRIO...
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same focus handling as the description box, with its own hint text.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    ''' <summary>
    ''' The change history is only available for a saved record, because it needs a code. frm_Nome
    ''' tells the log search form which screen called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
