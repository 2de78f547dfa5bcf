''' <summary>
''' Maintains accounting-period settings, where each row ties a company and a branch to a start
''' date, an end date and a closed-period flag in TBL_CONFIGURACOES_PERIODO_CONTABIL. The toolbar's
''' standard buttons replay their shortcut keys, and KeyDown sends each key to Novo, Gravar,
''' Localizar, Alterar, Excluir, Relatorio or Cancelar. Controla_Botoes uses the user's permission
''' row in TbPermissoes to switch the screen between a blank new record, editing and a loaded
''' read-only record. Saving and loading share the TbImpostos recordset: Gravar writes through it,
''' then Localizar reopens it on the saved id, and Carrega_Periodo_Fechamento_Contabil runs after
''' every save or delete. Load must run before any action, because it gives both recordsets their
''' connection and leaves the form on a blank record.
''' </summary>
Public Class frm_Configuracoes_Periodo_Contabil

    ''' <summary>
    ''' Recordset that both loads and saves the period record. Localizar opens it on one row, Gravar
    ''' edits that row or adds a new one through it, and Novo(2) and FormClosed close it. Load sets
    ''' its connection and client-side cursor once.
    ''' </summary>
    Private TbImpostos As New ADODB.Recordset

    ''' <summary>
    ''' Holds the current user's permission row for this form. Controla_Botoes, Relatorio, KeyDown
    ''' and FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, so it must be open before
    ''' any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    '# CRIA VETOR PARA PASSAR OS DADOS DA TELA
    Dim Vetor_Dados_Atual() As String = New String(0) {}

    ''' <summary>
    ''' Screen snapshots that Controla_Botoes(4) compares to log changes. Both start with one
    ''' element, and only a length above one counts as a captured snapshot, so a one-element array
    ''' means nothing has been captured since the last reset.
    ''' </summary>
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Opens the permission row for this form name and user into TbPermissoes. When insert, delete
    ''' and change are all denied, it appends a read-only suffix to the caption.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
                "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty

            'O FORM É SOMENTE EDIÇÃO?
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)


        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by their position in the shared image list of frm_Principal. Positions
    ''' 0 to 9 follow the button order from Novo to Sair, and position 96 is the change-history
    ''' icon, so reordering that list changes the icons here.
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

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button states from a command code and the permission flags. Code 1 prepares a
    ''' blank new record, 3 opens the loaded record for editing, and 4 shows a loaded record locked
    ''' and logs changes; any other code only changes the status text. A user with all three flags
    ''' false gets Habilita_Campo(2, Me) and Novo, Salvar, Editar and Excluir disabled, whatever
    ''' code is passed.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            With TbPermissoes

                'Permissão de Somente Leitura
                If .Fields("X_INCLUIR").Value = False And
                   .Fields("X_EXCLUIR").Value = False And
                   .Fields("X_ALTERAR").Value = False Then

                    Call Habilita_Campo(2, Me)

                    btn_Novo.Enabled = False
                    btn_Salvar.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = False

                Else

                    Select Case Comando

                        Case 1 'NOVO

                            ' Excluir stays enabled on a new record because Excluir treats a
                            ' record with no numeric code as cancelling the entry rather than
                            ' deleting.
                            If .Fields("X_INCLUIR").Value = True Then

                                'HABILITA OS CAMPOS NO MODO EDIÇÃO
                                Call Habilita_Campo(1, Me)

                                btn_Salvar.Enabled = True
                                btn_Excluir.Enabled = True


                            Else

                                Call Habilita_Campo(2, Me)

                                btn_Salvar.Enabled = False
                                btn_Excluir.Enabled = False

                            End If

                            Call Configura_Campos(Me)

                            ' Resetting both snapshots to one element stops the next Case 4 from
                            ' logging a comparison against the record shown before this blank one.
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)

                            btn_Novo.Enabled = False
                            btn_Editar.Enabled = False
                            btn_Cancelar.Enabled = True

                            ' Only the visible code box is filled here. The hidden lbl_Cod, not
                            ' this box, decides between insert and update in Gravar.
                            txt_Codigo.Text = Busca_MaxItem("CD_ID", "TBL_CONFIGURACOES_PERIODO_CONTABIL", "")

                            'FORMATA OS CAMPOS APÓS GRAVAR
                            Call Formata_Campos()

                            'LIMPA AS MENSAGENS DE CRITICAS
                            frm_Principal.ErrorProvider.Clear()

                        Case 3 'ALTERAR

                            ' Without change permission the whole case is skipped, and the buttons
                            ' keep their previous state.
                            If Not .Fields("X_ALTERAR").Value = True Then Exit Select

                            'HABILITA OS CAMPOS NO MODO EDIÇÃO
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            If .Fields("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True


                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                        ' Case 4 runs at the end of every Localizar. Fields are locked, Novo and
                        ' Editar follow their permissions, and the screen is snapshotted for
                        ' change logging.
                        Case 4

                            Call Habilita_Campo(2, Me)

                            If .Fields("X_INCLUIR").Value = True Then

                                btn_Novo.Enabled = True

                            Else

                                btn_Novo.Enabled = False

                            End If

                            btn_Salvar.Enabled = False

                            If .Fields("X_ALTERAR").Value = True Then

                                btn_Editar.Enabled = True

                            Else

                                btn_Editar.Enabled = False

                            End If

                            btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = False
                            frm_Principal.ErrorProvider.Clear()

                            Call Formata_Campos()

                            'INCLUI O CODIGO/DESCRICAO DOS RELACIONAMENTOS PARA SALVAR A ALTERAÇÃO
                            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                            ' Logs only when an earlier snapshot exists. Trace: after Novo the
                            ' previous array has one element, so the first load writes nothing and
                            ' only stores its snapshot. An edit saved through Gravar reloads via
                            ' Localizar, and now the stored snapshot is longer than one, so the
                            ' before and after arrays go to Grava_Vetor_Dados_Tela under the code
                            ' in lbl_Cod.
                            If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me,
                                                                                           "TBL_CONFIGURACOES_PERIODO_CONTABIL",
                                                                                           lbl_Cod.Text,
                                                                                           Vetor_Dados_Atual,
                                                                                           Vetor_Dados_Anterior)

                            ' The current snapshot becomes the baseline that the next load is
                            ' compared against.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual

                    End Select

                End If

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the report filtered on the shown record. A record that was never saved is saved
    ''' first, and if that still leaves no numeric code, nothing prints. For a saved record in edit
    ''' mode, a user who may change records is asked whether to save first.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar is how this form tells that the record is being edited.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            'FAZER RELATÓRIO FILTRANDO SOMENTE O REGISOT ATUAL
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Filter formula on the report's id field; code 7, for example, gives
            ' {SEL_IMPOSTOS.CD_ID} = 7.
            Ds_Formula_Relatorio = "{SEL_IMPOSTOS.CD_ID} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Impostos.lay", "RELAÇÃO DE IMPOSTOS CADASTRADOS.", "Relatório de Impostos Cadastrados", Nothing, "", 0)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reached from the Editar shortcut. The disabled button is the guard, so nothing happens
    ''' unless Controla_Botoes(4) enabled it.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_DtInicio.Enabled = True Then txt_DtInicio.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Restores the screen. A saved record is reloaded from the database, which drops unsaved
    ''' edits, while an unsaved new entry is cleared and a fresh blank record is prepared.
    ''' </summary>
    Private Sub Cancelar()

        Try

            'VOLTA PARA A TELA COMO ELA ESTAVA ANTES DE INCLUIR
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else

                Call Type_Cast(Me)

                Call Controla_Botoes(1)

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the shown period, or discards an unsaved new one, after a confirmation whose default
    ''' button is No. Either way the form then resets to a blank record through Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                If MsgBox("Confirma Excluir o Período ?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                Call Loading_Inicia(False)

                ' The id in lbl_Cod builds the filter; code 12, for example, gives (CD_ID = 12).
                Call Deleta_Dados("TBL_CONFIGURACOES_PERIODO_CONTABIL", "(CD_ID = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

            End If

            ' Mode 2 closes TbImpostos, so the next save reopens it on a fresh query instead of
            ' writing through the deleted row.
            Call Novo(2)
            If txt_DtInicio.Enabled = True Then txt_DtInicio.Focus()

            'ATUALIZA O VETOR COM AS CONFIGURAÇÕES DO PERIODO CONTABIL (BLOQUEIO DATA SALDO)
            Call Carrega_Periodo_Fechamento_Contabil()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)


        End Try

    End Sub

    ''' <summary>
    ''' Validates and saves the screen, then reloads the saved row so the form ends in its loaded
    ''' state and the change is logged.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' A disabled Salvar means nothing is being edited. Callers such as Novo, Relatorio and
            ' FormClosing therefore call this without checking the mode themselves.
            If btn_Salvar.Enabled = False Then Exit Sub

            'GRAVA O ULTIMO CAMPO DIGITADO
            System.Windows.Forms.SendKeys.Send("{TAB}")

            'VALIDA OS DADOS

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'VERIFICA SE OS DADOS FORAM PREENCHIDAOS
            If Not IsNumeric(txt_Empresa.Text) Then

                ' Each failed check only marks the control on the shared ErrorProvider. All the
                ' checks run, so every missing field is flagged at once, and
                ' Verifica_ErrorProvider below makes the decision.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Not IsNumeric(txt_Filial.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Not IsDate(txt_DtInicio.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Início do Período é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If Not IsDate(txt_DtFim.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data de Fim do Período é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Marks left earlier by the Validating handlers, such as an unknown company or branch,
            ' also block the save here.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            ' The duplicate check runs only for new records, because an edited record would match
            ' its own row.
            If Not IsNumeric(lbl_Cod.Text) Then

                ' The dates are sent as day/month/year using the invariant culture and read back
                ' with SQL Server CONVERT style 103, which expects that same order, so the text
                ' sent does not depend on the client's regional settings. Any non-empty result
                ' from Busca_Campo_Tabela means a row with the same company, branch, start and end
                ' already exists.
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
                Application.DoEvents()

                '#ANTES DE GRAVAR VERIFICA SE JÁ EXISTE CONFIGURAÇÃO PARA O PERÍODO
                If Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_EMPRESA", "TBL_CONFIGURACOES_PERIODO_CONTABIL",
                                      "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text &
                                      " AND DT_INICIO = CONVERT(DATETIME,'" & CDate(txt_DtInicio.Text).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',103)" &
                                      " AND DT_FIM = CONVERT(DATETIME, '" & CDate(txt_DtFim.Text).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "',103)",
                                      "", "") <> "" Then

                    MsgBox("ATENÇÃO!" & vbNewLine & "Já Existe um Período Contábil Configurado para a Empresa e Filial Atual!.",
                           MsgBoxStyle.Critical,
                           My.Application.Info.Title)

                    Exit Sub

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbImpostos

                Dim Sql As String = ""

                ' When no recordset is open, it is opened on a query for id 0, which gives AddNew
                ' the table's columns. Otherwise the recordset Localizar left open is reused, and
                ' the check below chooses between adding a row and editing the current one.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    'ABRE A TABELA DE PARAMETROS PARA INCLUSÃO
                    Sql = "SELECT * FROM DBO.TBL_CONFIGURACOES_PERIODO_CONTABIL WHERE (CD_ID = 0)"
                    ' In ADO, cursor type 2 is adOpenDynamic and lock type 2 is adLockPessimistic.
                    .Open(Sql, , 2, 2)
                    Sql = String.Empty

                End If
                ' Creator and creation time are set only on insert. The updating user and time
                ' below are set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then

                    'INCLUI NOVO REGISTRO
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)

                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                ' The combo's zero-based position is stored as the flag, and Localizar restores it
                ' by position, so reordering cmb_Periodo's items changes what stored values mean.
                .Fields("X_PERIODO_FECHADO").Value = cmb_Periodo.SelectedIndex
                .Fields("DT_INICIO").Value = txt_DtInicio.Text
                .Fields("DT_FIM").Value = txt_DtFim.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Busca_Identity supplies the id just generated for the table. That makes lbl_Cod
            ' numeric, so later saves of this record update instead of insert.
            If Not IsNumeric(lbl_Cod.Text) Then

                'PASSA O CÓDIGO INCLUÍDO PARA UM CAMPO OCULTO
                lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_PERIODO_CONTABIL")

            End If

            'CHAMA O CADASTRO PARA EDIÇÃO TOTALMENTE HABILITADO
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading through Localizar resets the buttons with Controla_Botoes(4), which also
            ' logs the change against the earlier snapshot.
            Call Localizar()

            'ATUALIZA O VETOR COM AS CONFIGURAÇÕES DO PERIODO CONTABIL (BLOQUEIO DATA SALDO)
            Call Carrega_Periodo_Fechamento_Contabil()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            ' State 1 is adStateOpen. Pending edits are cancelled only when the recordset is open
            ' and positioned on a record, so a failed save does not leave a half-filled row
            ' buffered for the next attempt.
            If TbImpostos.State = 1 AndAlso Not TbImpostos.BOF AndAlso Not TbImpostos.EOF Then TbImpostos.CancelUpdate()

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose id is in the shared Codigo_Pesquisado into the fields and labels,
    ''' then locks the screen through Controla_Botoes(4). Each value is copied only when it is
    ''' numeric, a date or not null; otherwise the field keeps what it had after Type_Cast.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Returns without touching the screen when no id has been set.
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbImpostos

                ' Reopening on the chosen row leaves TbImpostos positioned there, and that is the
                ' row Gravar later edits. The query reads the view
                ' SEL_CONFIGURACOES_PERIODO_CONTABIL, whose extra login and name columns fill the
                ' labels below.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Dim Sql As String = "SELECT * FROM DBO.SEL_CONFIGURACOES_PERIODO_CONTABIL WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Sql, , 2, 2)
                ' The id is cleared once used, so a later call with no new id returns early
                ' instead of reloading this record.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then txt_Codigo.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value

                If IsDate(.Fields("DT_INICIO").Value) Then txt_DtInicio.Text = .Fields("DT_INICIO").Value
                If IsDate(.Fields("DT_FIM").Value) Then txt_DtFim.Text = .Fields("DT_FIM").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Restores the combo by position, matching how Gravar stores the flag.
                cmb_Periodo.SelectedIndex = Convert.ToInt32(.Fields("X_PERIODO_FECHADO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

            End With

            ' Stores the focused control's text as the unchanged value. The Validating handlers
            ' compare against txt_DescCampo, so they skip their lookup when the user leaves that
            ' field unedited.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares a blank record. Comando 0 is a request from the user or the form: it does nothing
    ''' while Novo is disabled, and it offers to save an edit in progress. Comando 2, used after a
    ''' delete, closes TbImpostos first. Both paths then run Type_Cast and Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled Editar marks an edit or new entry in progress, so saving is offered
                ' only then.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?",
                              MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                              My.Application.Info.Title) = MsgBoxResult.Yes Then

                        Call Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 Then If TbImpostos.State = ADODB.ObjectStateEnum.adStateOpen Then TbImpostos.Close()

            'LIMPA OS CAMPOS
            Call Type_Cast(Me)

            'CONTROLA OS BOTOES
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Called by Controla_Botoes in modes 1 and 4; the body only sets the status text.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form, which the note below keeps as the
    ''' last call.
    ''' </summary>
    Private Sub frm_Configuracoes_Periodo_Contabil_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbImpostos.State = ADODB.ObjectStateEnum.adStateOpen Then TbImpostos.Close()

            TbImpostos = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()

            TbPermissoes = Nothing

            'ALTIMO COMANDO DO FORM_CLOSE
            Call Libera_Form(Me)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcut keys such as Cd_Novo and Cd_Salvar, which the toolbar
    ''' buttons also reach through SendKeys. Each branch requires Shift not to be held, so shifted
    ''' combinations are ignored here.
    ''' </summary>
    Private Sub frm_Configuracoes_Periodo_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If Me.txt_DtInicio.Enabled = True Then
                    Me.txt_DtInicio.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before a search, a user who may change records and is editing is asked to save
                ' when Verifica_Localizar approves the current code. Declining clears the error
                ' marks, so the check below does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_PERIODO_CONTABIL", "CD_EMPRESA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Any remaining error mark, for example after a save that failed validation, stops
                ' the search so the entry is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                frm_Nome = Me.Name
                ' frm_Nome holds this form's name while the search form is open. Localizar then
                ' loads the id left in Codigo_Pesquisado, or returns early if none was set.
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Configuracoes_Periodo_Contabil", False, False)
                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If Me.txt_DtInicio.Enabled = True Then
                    Me.txt_DtInicio.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_PERIODO_CONTABIL", "SEL_CONFIGURACOES_PERIODO_CONTABIL")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Configuracoes_Periodo_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button replays its shortcut with SendKeys, taking the key name from
    ''' Busca_Descricao_Tecla. Clicks and keys therefore both reach KeyDown and go through the same
    ''' checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou records this form as the caller before the search key is replayed.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When another screen opens this form with frm_Nome set to CHAMOU_CADASTRO and a positive
    ''' Codigo_Pesquisado, that record is loaded as soon as the form appears, replacing the blank
    ''' record that Load prepared.
    ''' </summary>
    Private Sub frm_Configuracoes_Periodo_Contabil_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    'LOCALIZA O REGISTRO
                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Permissions are read first because Novo and Controla_Botoes use
    ''' TbPermissoes, and TbImpostos gets its connection before Novo(0) leaves the form on a blank
    ''' record.
    ''' </summary>
    Private Sub frm_Configuracoes_Periodo_Contabil_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            'CONTROLA O ACESSO AO FORM PARA USUARIOS SEM PERMISSÃO
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'CARREGA OS DICAS DA BARRA DO MENU
            Call Dicas_BarraMenu(Me, bar_Menu)

            'CARREGAS AS IMAGENS DO MENU
            Call Carrega_Imagens()

            'FAZ A LEITURA DAS CONFIGURAÇÕES DO FORMNET.XML PARA O FORM ATUAL (DIMENSÃO / CORES / FONTES)
            Call Carrega_Configuracoes_Formulario(Me)

            'CONFIGURAR FOCOS DOS CAMPOS APARECER EM TODOS OS FORMULÁRIOS
            Call Cria_TxtFoco(Me)

            With TbImpostos

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            Call Novo(0)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Offers to save when a user with change permission closes the form during an edit. Cancel
    ''' keeps the form open, Yes saves, and No clears the error marks and disposes the form when the
    ''' MDI parent is closing. After that, the close is blocked while any error mark remains, for
    ''' example when the save chosen with Yes failed validation.
    ''' </summary>
    Private Sub frm_Configuracoes_Periodo_Contabil_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question +
                                       MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            'nao fecha a tela
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            'Usuário salvou o registro
                            Call Gravar(0)

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select

                End If

                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus

        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus

        Call SemFocus(Me, txt_Empresa, 1)

    End Sub

    ''' <summary>
    ''' The typed character code is passed to Numeros and replaced with the code it returns, so that
    ''' function alone decides which keys reach the field; the other code and date fields use the
    ''' same filter.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The field's search key opens the company search just as clicking the side button
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks a changed company code against TBL_EMPRESAS. A known code fills lbl_Empresa and
    ''' clears the mark by passing an empty message. An unknown code marks the field and cancels, so
    ''' focus stays. Non-numeric text clears the name and marks the field without holding focus.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            'VERIFICA SE ALGO MUDOU NO CONTEUDO
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                ' A local recordset keeps the lookup apart from TbImpostos, which may hold the row
                ' being edited.
                Dim Tb_Produto As New ADODB.Recordset

                Dim Sql As String

                With Tb_Produto

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                End With

                Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Produto, Sql)
                Sql = String.Empty

                If Tb_Produto.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    ' The company name shown comes from this lookup; Localizar fills the same
                    ' label from the view.
                    lbl_Empresa.Text = Tb_Produto.Fields("DS_EMPRESA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tb_Produto.Close()

                Tb_Produto = Nothing

            Else

                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' History is offered only for a saved record, which needs a numeric id in lbl_Cod.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        'MOSTRA O LOG / HISTÓRICO DE ALTERAÇÕES
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_DtInicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicio.GotFocus

        Call ComFocus(Me, txt_DtInicio, "Data de Início do Período.", 0)

    End Sub

    Private Sub txt_DtInicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicio.LostFocus

        Call SemFocus(Me, txt_DtInicio, 1)

    End Sub

    Private Sub txt_DtInicio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicio.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' An empty start date is marked but focus is not held, so the user can move on and fill it
    ''' later. Non-empty text that Format_Data rejects cancels validation and keeps focus.
    ''' </summary>
    Private Sub txt_DtInicio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating

        Try
            If txt_DtInicio.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "A Data de Início do Período Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtInicio.Text) <> "" Then
                If Format_Data(txt_DtInicio, txt_DtInicio.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtEncerramento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFim.GotFocus

        Call ComFocus(Me, txt_DtFim, "Data de Fim do Período.", 0)

    End Sub

    Private Sub txt_DtEncerramento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFim.LostFocus

        Call SemFocus(Me, txt_DtFim, 1)

    End Sub

    Private Sub txt_DtEncerramento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFim.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Applies the same rules as the start date, to the end date.
    ''' </summary>
    Private Sub txt_DtEncerramento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating

        Try
            If txt_DtFim.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "A Data de Fim do Período é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtFim.Text) <> "" Then
                If Format_Data(txt_DtFim, txt_DtFim.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus

        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)

    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus

        Call SemFocus(Me, txt_Codigo, 1)

    End Sub

    ''' <summary>
    ''' Typing an id and leaving the field jumps to that record. An unknown id shows a message,
    ''' clears the box and starts a new record, because the code box is only for searching.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try
            'VERIFICA SE ALGO MUDOU NO CONTEUDO
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim Tb_Produto As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Sql As String

                With Tb_Produto

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                End With

                Sql = "SELECT CD_ID FROM DBO.TBL_CONFIGURACOES_PERIODO_CONTABIL WHERE (CD_ID = " & txt_Codigo.Text & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Produto, Sql)
                Sql = String.Empty

                If Tb_Produto.RecordCount > 0 Then

                    ' The found id is handed over through Codigo_Pesquisado, the same shared value
                    ' Localizar reads on every other path.
                    Codigo_Pesquisado = Tb_Produto.Fields("CD_ID").Value
                    Call Localizar()

                Else

                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    If txt_Empresa.Enabled = True Then
                        txt_Empresa.Focus()
                    End If
                    txt_Codigo.Text = ""
                    ' Novo(0) offers to save an edit in progress before clearing the screen.
                    Call Novo(0)

                End If

                Tb_Produto.Close()

                Tb_Produto = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus

        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

        Call SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' An empty branch code is marked without holding focus, and an unchanged value skips the
    ''' lookup.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            End If

            'VERIFICA SE ALGO MUDOU NO CONTEUDO
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tb_Produto As New ADODB.Recordset

                Dim Sql As String
                With Tb_Produto

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                End With

                ' The branch is looked up together with the company; branch 3 with company 12, for
                ' example, queries CD_FILIAL = 3 AND CD_EMPRESA = 12. Val turns a blank or
                ' non-numeric company into 0, so the query still runs but only matches branches of
                ' company 0.
                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Val(txt_Empresa.Text)
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Produto, Sql)
                Sql = String.Empty

                If Tb_Produto.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial,
                                       "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                    ' An unknown branch cancels validation, so focus stays on the field until a
                    ' valid code is entered.
                    e.Cancel = True

                Else

                    lbl_Filial.Text = Tb_Produto.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tb_Produto.Close()

                Tb_Produto = Nothing

            Else

                lbl_Filial.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch search with this form's name recorded in frm_Nome.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
End Class
