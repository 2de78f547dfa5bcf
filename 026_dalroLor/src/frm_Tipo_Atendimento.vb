''' <summary>
''' Maintains rows of TBL_TIPO_ATENDIMENTO on a single form: a text name plus a set of combo-box
''' options, each stored as the combo's SelectedIndex. Toolbar buttons send their shortcut keys, so
''' every action runs through the KeyDown handler, which dispatches to Novo, Gravar, Localizar,
''' Alterar, Excluir, Cancelar and Relatorio. Screen state is carried by lbl_Cod, which is numeric
''' once a saved record is loaded and non-numeric for a new one, and by btn_Editar, which is
''' disabled while a record is being entered or edited. Controla_Botoes sets buttons from the user's
''' permission row, and every save ends by reloading the record through Localizar.
''' </summary>
Public Class frm_Tipo_Atendimento

    ''' <summary>
    ''' Holds the record on screen: Localizar opens it on SEL_TIPO_ATENDIMENTO for one code, and
    ''' Gravar writes to its current row or adds a row to it. Its connection and server-side cursor
    ''' are set once in Load, before any open.
    ''' </summary>
    Dim TbMarca As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags gate buttons, save prompts and the closing check, so it must be open before
    ''' any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen values captured by Controla_Botoes(4) after each load. A ReDim to bound 0 leaves
    ''' Length 1, which the form treats as "no snapshot yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline from the preceding mode-4 load; a Length above 1 means a real snapshot exists and
    ''' is compared with the current one.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission view filtered by this form's Name and the logged-in user's code, then
    ''' marks the title as read-only when the user holds none of the three rights.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            Dim Ds_SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & _
                                    Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbPermissoes, Ds_SQL)
            Ds_SQL = String.Empty

            ' The suffix is added only when insert, delete and alter are all False; any single
            ' right keeps the plain title.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Icons are taken from the main form's shared image list by position, so reordering
            ' that list changes every toolbar icon here; index 96 feeds the change-history button.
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets editability and toolbar buttons for a screen mode: 1 for a new record, 3 for editing, 4
    ''' after a record is loaded; any other value only resets the status text. Habilita_Campo is
    ''' called with 1 where saving is allowed and with 2 where it is not. btn_Editar ends disabled
    ''' in mode 1, and in mode 3 when alter is allowed, which the rest of the form reads as "unsaved
    ''' changes may be on screen".
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no insert, delete or alter right gets the locked layout in every mode:
            ' the mode switch is skipped entirely by jumping to Fim.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo Fim
            End If

            Select Case Comando

                Case 1 'Novo

                    ' On a new record Excluir is enabled so the entry can be abandoned; Excluir
                    ' then asks "Cancelar Cadastro?" instead of deleting anything.
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshots go back to Length 1, so the first load after a new record has
                    ' no baseline and nothing is compared for it.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ' The code shown is only a suggestion from Busca_MaxItem; Gravar keys on
                    ' lbl_Cod, which stays non-numeric until Update, and then takes the real code
                    ' from Busca_Identity.
                    txt_Codigo.Text = Busca_MaxItem("CD_TIPO_ATENDIMENTO", "TBL_TIPO_ATENDIMENTO", "")

                    frm_Principal.ErrorProvider.Clear()

                Case 3 'Editar

                    ' Without alter rights this mode changes nothing, leaving the loaded layout in
                    ' place.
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

                Case 4 'Localizar

                    ' After a load the fields are locked until Alterar; Novo and Editar follow the
                    ' permission flags, while Salvar, Excluir and Cancelar stay off until the mode
                    ' changes.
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

                    ' The values just loaded are captured. When a baseline exists, both arrays go
                    ' to Grava_Vetor_Dados_Tela with the record code; for example, after Gravar
                    ' reloads a record, Anterior holds the values from the previous load and Atual
                    ' the saved values.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_ATENDIMENTO", lbl_Cod.Text, _
                                                     Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' The current capture becomes the baseline for the next mode-4 load; only mode
                    ' 1 clears it.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

Fim:
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the current record through a report filtered on lbl_Cod, so an unsaved record is
    ''' saved first and printing stops if it still has no code, as when validation fails or Salvar
    ''' is disabled. For a saved record in edit mode with alter rights the user may save pending
    ''' edits; answering No prints the stored values rather than the screen.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + _
                                  MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is a shared value, set right before Centra_Relatorio runs; code
            ' 7 yields {SEL_TIPO_ATENDIMENTO.CD_TIPO_ATENDIMENTO} = 7.
            Ds_Formula_Relatorio = "{SEL_TIPO_ATENDIMENTO.CD_TIPO_ATENDIMENTO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Marca.lay", "RELAÇÃO DE REGIÕES CADASTRADAS.", _
                                  "Relatório de Regiões Cadastradas", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try
            ' Editar is enabled only by mode 4 for users with alter rights, so this guard also
            ' covers keyboard use while a record is already being edited.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_Tipo_Atendimento.Enabled = True Then
                txt_Tipo_Atendimento.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Discards unsaved screen edits without asking. For a saved record the stored row is reloaded
    ''' through Localizar, which also resets the buttons via mode 4; for an unsaved record the
    ''' screen goes back to new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                ' Localizar reads its code only from the shared Codigo_Pesquisado, so it is set
                ' first.
                Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the loaded record or abandons a new one, each after a confirmation whose default
    ''' button is No (DefaultButton2). On both paths Novo(2) then closes TbMarca, which may still
    ''' sit on the deleted row, and starts a blank record without the save prompt that Novo(0)
    ''' shows.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                If MsgBox("Confirma Exclusão da Marca : " & txt_Tipo_Atendimento.Text & "?", _
                          CType(MsgBoxStyle.Question + _
                                MsgBoxStyle.YesNo + _
                                MsgBoxStyle.DefaultButton2, MsgBoxStyle), _
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' Authorized-service rows carrying the same code are deleted before the main row.
                Deleta_Dados("TBL_TIPO_ATENDIMENTO_SERVICOS_AUTORIZADOS", "(CD_TIPO_ATENDIMENTO = " & lbl_Cod.Text & ")")
                Deleta_Dados("TBL_TIPO_ATENDIMENTO", "(CD_TIPO_ATENDIMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", CType(MsgBoxStyle.Question + _
                                          MsgBoxStyle.YesNo + _
                                          MsgBoxStyle.DefaultButton2, MsgBoxStyle), _
                                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Call Novo(2)

            If txt_Tipo_Atendimento.Enabled = True Then
                txt_Tipo_Atendimento.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the screen, writes it to TBL_TIPO_ATENDIMENTO and reloads it. Returns at once when
    ''' Salvar is disabled, which covers read-only users and a loaded record not yet in edit mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab so focus leaves the current control; the DoEvents below lets it be
            ' processed, so that control's Validating can update the error provider before the
            ' checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The name is checked here too because its Validating handler returns early while the
            ' text equals txt_DescCampo, which can leave a never-touched blank name unflagged.
            If Trim(txt_Tipo_Atendimento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, _
                                   "Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Faz a Validação da Tela
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Any error still set on this form blocks the save, and Seta_Foco_Erro moves focus
                ' to a flagged control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", _
                       CType(MsgBoxStyle.OkOnly + _
                             MsgBoxStyle.Exclamation, MsgBoxStyle), My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ds_SQL As String = ""

            With TbMarca

                If .State = 0 Then 'Se o Recordset estiver Fechado, Reabre
                    ' Reached when TbMarca is closed, as after Novo(2) or at first use; the
                    ' dynamic cursor with pessimistic locking makes the recordset updatable for
                    ' AddNew. When TbMarca is still open from Localizar, the new row is added to
                    ' that open recordset instead.
                    Ds_SQL = "SELECT * FROM DBO.TBL_TIPO_ATENDIMENTO WHERE (CD_TIPO_ATENDIMENTO = 0)"
                    .Open(Ds_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_SQL = String.Empty
                End If

                'Grava os Dados no TBL_TIPO_ATENDIMENTO
                If IsNumeric(lbl_Cod.Text) = False Then
                    ' For a new record CD_USUARIO stores the creator once; CD_USUARIOAT and
                    ' DT_ATUALIZACAO below are rewritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TIPO_ATENDIMENTO").Value = txt_Tipo_Atendimento.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Each option is stored as its combo's SelectedIndex, and Localizar assigns the
                ' stored number back as SelectedIndex, so item order defines the saved value: the
                ' second item saves 1, and a combo with no selection saves -1.
                .Fields("X_EXIBIR_DETALHAMENTO_SERVICOS").Value = cmb_Exibir_Detalhamento_Servicos.SelectedIndex
                .Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS").Value = cmb_Exibir_Detalhamento_Pecas_Produtos.SelectedIndex
                .Fields("X_EXIBIR_DETALHAMENTO_MATERIA_PRIMA").Value = cmb_Exibir_Detalhamento_Materia_Prima.SelectedIndex
                .Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS_SERVICOS").Value = _
                            cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.SelectedIndex
                .Fields("X_VALIDAR_ESTOQUE_DETALHAMENTO_PECAS_PRODUTOS").Value = _
                            cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.SelectedIndex
                .Fields("X_PERMITIR_GERAR_ORDEM_PRODUCAO").Value = _
                            cmb_Permitir_Gerar_Ordem_Producao.SelectedIndex
                .Fields("X_PERMITIR_GERAR_NOTA_FISCAL_ENTRADA_OUTRAS").Value = _
                            cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.SelectedIndex
                .Fields("X_PERMITIR_GERAR_NOTA_FISCAL_DEVOLUCAO_OUTRAS").Value = _
                            cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.SelectedIndex
                .Fields("X_VALIDAR_PLACA").Value = cmb_Placa.SelectedIndex
                .Fields("NR_FORMA_EXPORTACAO_ORCAMENTO").Value = cmb_Forma_Exportar_Orcamentos.SelectedIndex
                .Fields("NR_FORMA_EXPORTACAO_FATURAMENTO").Value = cmb_Forma_Exportar_Faturamento.SelectedIndex
                .Fields("X_ATUALIZA_CUSTO_MATERIA_PRIMA").Value = cmb_Atualiza_Custo_Servico_Materia_Prima.SelectedIndex
                .Fields("X_GERAR_REGISTRO_REPARO_BLOCO_K").Value = cmb_Gera_Reparo_Bloco_K.SelectedIndex

                ' Commits the row; if it raises, the Catch cancels the pending edit on TbMarca.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_Cod.Text) = False Then
                ' Only after Update does the new row have an identity value, which becomes the
                ' record's code and marks it as saved.
                lbl_Cod.Text = Busca_Identity("TBL_TIPO_ATENDIMENTO")
            End If

            ' Reloading runs Controla_Botoes(4), which leaves edit mode and pairs the baseline
            ' with the values just saved.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' CancelUpdate is attempted only on an open recordset positioned on a row, so a failed
            ' AddNew or field change does not linger into the next save.
            If TbMarca.State = 1 AndAlso Not TbMarca.BOF AndAlso Not TbMarca.EOF Then TbMarca.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the shared Codigo_Pesquisado, fills the screen and
    ''' switches to mode 4. A zero code returns at once, so callers may call it unconditionally
    ''' after a search.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ds_SQL As String = ""

            With TbMarca

                ' Closed and reopened on every call so TbMarca holds the row being shown, which
                ' Gravar then updates in place.
                If .State = 1 Then .Close()

                Ds_SQL = "SELECT * FROM DBO.SEL_TIPO_ATENDIMENTO WHERE (CD_TIPO_ATENDIMENTO = " & _
                          Codigo_Pesquisado & ")"
                .Open(Ds_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Reset right after use so a later Shown event or search does not reload the same
                ' code.
                Codigo_Pesquisado = 0
                Ds_SQL = String.Empty

                ' The code fills both lbl_Cod, which marks the record as saved, and the lookup box
                ' txt_Codigo.
                If IsNumeric(.Fields("CD_TIPO_ATENDIMENTO").Value) Then
                    lbl_Cod.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                End If

                If IsNumeric(.Fields("CD_TIPO_ATENDIMENTO").Value) Then
                    txt_Codigo.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                End If

                'Tipo de Atendimento
                If IsDBNull(.Fields("DS_TIPO_ATENDIMENTO").Value) = False Then
                    txt_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                End If

                'Data do Cadastro e Atualizacao
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' Stored numbers go back in as indexes, so each column needs a non-null value
                ' within its combo's item range; Convert.ToInt32 raises on DBNull and an
                ' out-of-range index raises too, ending the load in the handler before the buttons
                ' are reset.
                cmb_Exibir_Detalhamento_Servicos.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_DETALHAMENTO_SERVICOS").Value)
                cmb_Exibir_Detalhamento_Pecas_Produtos.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS").Value)
                cmb_Exibir_Detalhamento_Materia_Prima.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_DETALHAMENTO_MATERIA_PRIMA").Value)
                cmb_Exibir_Detalhamento_Pecas_Produtos_Servicos.SelectedIndex = _
                                    Convert.ToInt32(.Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS_SERVICOS").Value)
                cmb_Validar_Estoque_Detalhamento_Pecas_Produtos.SelectedIndex = _
                                    Convert.ToInt32(.Fields("X_VALIDAR_ESTOQUE_DETALHAMENTO_PECAS_PRODUTOS").Value)
                cmb_Permitir_Gerar_Ordem_Producao.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_GERAR_ORDEM_PRODUCAO").Value)
                cmb_Permitir_Gerar_Nota_Fiscal_Entrada_Outras.SelectedIndex = _
                                    Convert.ToInt32(.Fields("X_PERMITIR_GERAR_NOTA_FISCAL_ENTRADA_OUTRAS").Value)
                cmb_Permitir_Gerar_Nota_Fiscal_Devolucao_Outras.SelectedIndex = _
                                    Convert.ToInt32(.Fields("X_PERMITIR_GERAR_NOTA_FISCAL_DEVOLUCAO_OUTRAS").Value)
                cmb_Placa.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_PLACA").Value)
                cmb_Forma_Exportar_Orcamentos.SelectedIndex = Convert.ToInt32(.Fields("NR_FORMA_EXPORTACAO_ORCAMENTO").Value)
                cmb_Forma_Exportar_Faturamento.SelectedIndex = Convert.ToInt32(.Fields("NR_FORMA_EXPORTACAO_FATURAMENTO").Value)
                cmb_Atualiza_Custo_Servico_Materia_Prima.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_CUSTO_MATERIA_PRIMA").Value)
                cmb_Gera_Reparo_Bloco_K.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_REGISTRO_REPARO_BLOCO_K").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                'Mostrando quem Cadastrou e quando e quem Alterou e quando
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Keeps the focused control's text so its Validating handler can tell whether the user
            ' changed it after this load.
            If Me.ActiveControl Is Nothing = False Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is the user path: it respects the Novo button and, when the
    ''' form is in edit mode, offers to save first. Comando 2 comes from Excluir and closes TbMarca
    ''' so the next Gravar reopens it for AddNew. Other values skip both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' A disabled Editar means a new or edited record is on screen; answering No
                ' discards it. If Gravar stops on validation errors, the reset below still runs.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + _
                            MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = _
                            MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                With TbMarca
                    If .State = 1 Then .Close()
                End With
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes both recordsets if open (State 1) and drops the references before Libera_Form.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbMarca
                If .State = 1 Then .Close()
            End With
            TbMarca = Nothing
            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Tipo_Atendimento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with alter rights are prompted or checked; others close without any
            ' check. In edit mode the Yes/No/Cancel prompt defaults to Cancel (DefaultButton3).
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & _
                                       "Salvar Registro?", CType(MsgBoxStyle.Question + _
                                                                 MsgBoxStyle.YesNoCancel + _
                                                                 MsgBoxStyle.DefaultButton3, _
                                                                 MsgBoxStyle), _
                                                                 My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open with its edits intact.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed after the edits
                            ' are discarded.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                    End Select
                End If
                ' Closing is blocked while any control still has an error, as after Yes when
                ' Gravar stopped on a blank name.
                e.Cancel = (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider))
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Command dispatcher: each shortcut code is handled only without Shift, and toolbar buttons
    ''' reach it by sending the same keys. Each branch exits after its action, so one key runs one
    ''' command.
    ''' </summary>
    Private Sub frm_Tipo_Atendimento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is a Boolean; comparing it with 0 is True only when Shift is not held, since
            ' False converts to 0.
            If (e.KeyCode = Cd_Novo) And (e.Shift = 0) Then
                e.Handled = False
                Call Novo(0)
                If txt_Tipo_Atendimento.Enabled = True Then
                    txt_Tipo_Atendimento.Focus()
                End If
                Exit Sub
            End If

            If (e.KeyCode = Cd_Salvar) And (e.Shift = 0) Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If (e.KeyCode = Cd_Pesquisar) And (e.Shift = 0) Then
                e.Handled = False

                ' Before a search, a record in edit mode may be saved by users with alter rights;
                ' if Verifica_Localizar returns True and the user answers No, error marks are
                ' cleared so they do not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO", 0) = True Then
                            If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + _
                                      MsgBoxStyle.YesNo + _
                                      MsgBoxStyle.DefaultButton2, MsgBoxStyle), _
                                      My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' A remaining error aborts the search so invalid unsaved input is not replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome is set to this form's name before the shared search form opens;
                ' Localizar then loads whatever code is left in Codigo_Pesquisado and does nothing
                ' when it is 0.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Atendimento", False, False)
                Call Localizar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Imprimir) And (e.Shift = 0) Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Editar) And (e.Shift = 0) Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Excluir) And (e.Shift = 0) Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If (e.KeyCode = Cd_Cancelar) And (e.Shift = 0) Then
                e.Handled = False
                If txt_Tipo_Atendimento.Enabled = True Then
                    txt_Tipo_Atendimento.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TIPO_ATENDIMENTO", "SEL_TIPO_ATENDIMENTO")
                Exit Sub
            End If

            If (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Tipo_Atendimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form passes through Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Tipo_Atendimento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            ' Order matters: permissions must be read before Novo(0), because Controla_Botoes
            ' reads TbPermissoes, and TbMarca needs its connection before any Localizar or Gravar
            ' opens it.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbMarca
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
            End With

            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Atendimento.GotFocus
        Call ComFocus(Me, txt_Tipo_Atendimento, "Nome do Tipo de Atendimento.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Atendimento.LostFocus
        Call SemFocus(Me, txt_Tipo_Atendimento, 1)
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Atendimento.KeyPress
        ' The character returned by Letras replaces the typed one.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Sets or clears the blank-name error. It returns early while the text still equals
    ''' txt_DescCampo, so an unchanged field keeps whatever error state it had.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Atendimento.Validating
        Try


            If txt_Tipo_Atendimento.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Tipo_Atendimento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, _
                                   "O Nome da Marca é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, _
                                   "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its shortcut key in braces, so a click runs the same
            ' KeyDown branch as the keyboard, including its permission and state checks.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only on this click path; the keyboard shortcut for search does not
            ' set it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Atendimento.TextChanged

    End Sub

    Private Sub frm_Tipo_Atendimento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' When the form is opened with frm_Nome set to CHAMOU_CADASTRO and a positive code,
            ' that record is loaded after Load has already prepared a blank record.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        'Traz os Campos para a Tela
                        Call Localizar()
                    End If
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history opens only for a saved record (numeric lbl_Cod), with frm_Nome set first.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros receives the character code, and its result replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' A typed code is a lookup only: a match is loaded through Localizar, while no match shows a
    ''' warning, clears the box and starts a new record. Nothing happens when the text equals
    ''' txt_DescCampo, when this form is not the active one, or when the text is not numeric.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try

            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Not Verifica_Formulario_Ativo(Me) = True Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim Tb_Dados As New ADODB.Recordset
                Dim Ds_SQL As String

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With Tb_Dados
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseServer

                    Ds_SQL = "SELECT CD_TIPO_ATENDIMENTO FROM DBO.TBL_TIPO_ATENDIMENTO WHERE (CD_TIPO_ATENDIMENTO = " & _
                             txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, Tb_Dados, Ds_SQL)
                    Ds_SQL = String.Empty

                    ' RecordCount above 0 means the code exists; the value read from the row, not
                    ' the typed text, is handed to Localizar.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_TIPO_ATENDIMENTO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & _
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", _
                               CType(MsgBoxStyle.Exclamation + _
                                     MsgBoxStyle.OkOnly, MsgBoxStyle), My.Application.Info.Title)
                        If txt_Tipo_Atendimento.Enabled = True Then
                            txt_Tipo_Atendimento.Focus()
                        End If
                        txt_Codigo.Text = ""
                        ' Novo(0) may still offer to save if a record was in edit mode.
                        Call Novo(0)
                    End If
                    .Close()
                End With

                Tb_Dados = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & _
                             System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Servicos_Autorizados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Servicos_Autorizados.Click

        ' Authorized services are opened only for a saved record, since their rows carry its code,
        ' as Excluir's delete on CD_TIPO_ATENDIMENTO shows.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Detalhamento(frm_Tipo_Atendimento_Servicos_Autorizados, 1)
        End If

    End Sub
End Class
