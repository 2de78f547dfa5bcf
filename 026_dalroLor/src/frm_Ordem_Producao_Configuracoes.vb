' A Windows Forms screen that edits the production-order configuration row in
' TBL_CONFIGURACOES_ORDEM_PRODUCAO for one company and branch, using ADODB recordsets on a shared
' connection. Toolbar clicks send the matching shortcut key through SendKeys, and the form's
' KeyDown handler routes every action to Novo, Gravar, Localizar, Relatorio, Alterar, Excluir or
' Cancelar. Load reads the user's permissions into TbPermissoes, which every later button-state
' decision reads. Gravar writes through TbConfiguracao_Pedidos and then calls Localizar, which
' reloads the row from the SEL_ view. Localizar ends in Controla_Botoes(4), which snapshots the
' screen values and passes the previous and current snapshots to the change-log helper.
Imports Mivorio.Empresarial.BD

Public Class frm_Ordem_Producao_Configuracoes
    ''' <summary>
    ''' Gravar and Localizar share this recordset. Localizar leaves it open on the loaded row, so a
    ''' later Gravar with a numeric lbl_Cod edits that row in place. When Gravar finds it closed, it
    ''' opens it empty and adds a new row. Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbConfiguracao_Pedidos As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Get_Permissao_Usuario. Controla_Botoes, Relatorio, FormClosing and KeyDown
    ''' read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields from the current row, so it must stay
    ''' open on a row while the form is alive.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Screen-value snapshots used for change logging. Controla_Botoes(1) resets both to one
    ''' element. Case 4 writes a log only when Anterior is longer than that, so the first load after
    ''' a reset only stores a snapshot. Each later reload compares against that snapshot.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

#Region "Permissões de Acesso"
    ''' <summary>
    ''' Opens the permission view for this form name and the logged-in user on a client-side cursor
    ''' into TbPermissoes. It marks the title read-only when the first row denies include, delete
    ''' and alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Comando_SQL As String = ""

            'Acessos Permitidos ao Menu
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Comando_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Comando_SQL)
            Comando_SQL = String.Empty

            ' Reads the first returned row. If no row matches, the field read fails at EOF and
            ' control passes to the Catch.
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False _
            And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then   'Acesso Somente para Leitura
                Me.Text += " - SOMENTE LEITURA"
            End If
            Exit Function

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes the toolbar images from the main form's shared list by fixed position: 0 to 9 in
    ''' button order, then 96 for the history button. An index past the end of the list throws.
    ''' Buttons already assigned keep their images, and the rest are reported through Trata_Erros.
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

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Procedimentos"
    ''' <summary>
    ''' Sets field and button state for a mode: 1 starts a new record, 3 starts editing, and 4 means
    ''' a record was just loaded or saved. Any other value only updates the status bar. A user with
    ''' no include, delete or alter right gets the locked layout in every mode. Habilita_Campo is
    ''' called with 1 wherever Save is enabled and with 2 wherever it is disabled.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only check: all three permission flags must be False. A user holding any one of
            ' them falls into the Select below.
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False _
            And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False _
            And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then   'Acesso Somente para Leitura

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1                              'Incluindo
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete stays enabled while a new record is being typed. Excluir
                            ' treats a screen with no numeric code as "cancel this entry", so this
                            ' button works as a discard.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing the snapshots here makes the next case-4 load count as a first
                        ' load, so a fresh record never writes a log entry comparing against the
                        ' previous record's values.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    ' If the user lacks alter rights, nothing changes. The buttons keep their
                    ' case-4 state and Editar stays enabled only when alter is allowed, so a user
                    ' without alter never reaches this case through Alterar.
                    Case 3                              'Alterando
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' Reached from Localizar after a record is on screen. Editar is enabled only
                    ' when the user may alter, and much of the form treats btn_Editar.Enabled =
                    ' False as "unsaved changes in progress".
                    Case 4                              'Registro Gravado
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' This must run after all controls are filled. Example: load config 5,
                        ' then edit and save. The reload builds a new Atual and logs it against
                        ' the snapshot taken at the first load, keyed by lbl_Cod. The new Atual
                        ' then becomes the baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_ORDEM_PRODUCAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the configuration on screen. If no code exists yet, it tries to save first and stops
    ''' when the save leaves lbl_Cod non-numeric, for example after a validation failure. For an
    ''' existing record in edit mode, it offers to save first. The global Ds_Formula_Relatorio is
    ''' set just before Centra_Relatorio, so code 7 gives the filter CD_CONFIGURACAO = 7.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                    ' Editar being disabled means the screen is in include or edit mode, so
                    ' unsaved changes may exist.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_ORDEM_PRODUCAO.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guard repeats the button's enabled state, so the shortcut key cannot start editing when
    ''' the button is disabled for this user or mode.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. With a saved code, the row is reloaded from the database through
    ''' Codigo_Pesquisado, the shared code that Localizar reads and then zeroes. Without one, the
    ''' screen is reset to include mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a numeric code, the row is deleted after a confirmation that defaults to No. Without
    ''' one, the user only confirms abandoning the entry. Both paths finish with Novo(2), which
    ''' closes the shared recordset so no later Gravar reuses the deleted row.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' Answering No leaves the record and screen untouched. Only Yes reaches
                ' Deleta_Dados, which filters the table by the code on screen.
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                Deleta_Dados("TBL_CONFIGURACOES_ORDEM_PRODUCAO", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Call Novo(2)
            If txt_Empresa.Enabled = True Then txt_Empresa.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the screen, rejects a second configuration for the same company and branch, writes
    ''' the row, and reloads it. The guard on btn_Salvar means read-only users and non-editing modes
    ''' cannot save through the shortcut key.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab so the focused field loses focus and its Validating handler runs. The
            ' DoEvents below lets that happen before the error check reads the ErrorProvider.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This check sees every error icon on the form, including ones set by the Validating
            ' handlers, such as an unknown company code, not just the two required-field checks
            ' above.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Every save is checked against another existing row for the same company and
            ' branch. At most one configuration per pair is expected.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."
            Application.DoEvents()

            ' Val gives 0 for a new record, so every row for the pair counts. Example: editing
            ' config 5 for company 1 and branch 2 excludes row 5 and passes, while a new entry for
            ' 1 and 2 finds row 5 and is rejected.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_ORDEM_PRODUCAO",
               "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text & " AND CD_CONFIGURACAO <> " & Val(lbl_Cod.Text), "", "") <> "" Then

                MsgBox("Já Existe uma Configuração de Pedidos para a Filial Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbConfiguracao_Pedidos
                ' State 0 means closed. It is opened filtered on code 0 only to serve as the
                ' target for AddNew. It relies on the ActiveConnection and client cursor set in
                ' Load. When Localizar left it open, the assignments below change the loaded row.
                If .State = 0 Then
                    .Open("SELECT * FROM DBO.TBL_CONFIGURACOES_ORDEM_PRODUCAO WHERE (CD_CONFIGURACAO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                End If
                ' Only a new row gets the creating user, while CD_USUARIOAT records the user of
                ' every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields.Item("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields.Item("CD_FILIAL").Value = txt_Filial.Text
                ' Each option is stored as the combo's SelectedIndex, and Localizar sets it back
                ' with Convert.ToInt32. The order of each combo's items therefore defines the
                ' stored codes, and reordering items changes the meaning of existing rows. A combo
                ' with nothing selected stores -1.
                .Fields.Item("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                .Fields.Item("X_VALIDA_ESTOQUE_SOMENTE_PEDIDOS").Value = cmb_Validar_Estoque_Pedidos.SelectedIndex
                .Fields.Item("X_PERMITIR_GRAVAR_PRODUTO_CONSUMO_IGUAL").Value = cmb_Permitir_Produto_Consumo_Igual.SelectedIndex
                .Fields.Item("NR_METODO_CALCULO_CUSTO_TOTAL_APONTADO_CONSUMO").Value = cmb_Metodo_Calculo_Custo_Consumo.SelectedIndex
                .Fields.Item("X_GERAR_OP_DIFERENCA_QTDE_SOLICITADO").Value = cmb_Gerar_OP_Diferenca_Saldo.SelectedIndex
                .Fields.Item("X_PADRAO_ATUALIZA_FICHA_TECNICA").Value = cmb_Padrao_Atualizacao_Custo.SelectedIndex

                .Fields.Item("X_CALCULAR_ESTOQUE_DATA_FINALIZACAO").Value = cmb_CalcularEstoqueDataFinalizacao.SelectedIndex
                .Fields.Item("X_VALIDAR_PRODUTO_CONSUMO").Value = cmb_Validar_Produto_Consumo_Finalizar_OP.SelectedIndex
                .Fields.Item("X_GERAR_ORDEM_CASCATA").Value = cmbOrdemCascata.SelectedIndex
                .Fields.Item("X_FATURAR_ORDEM_CASCATA").Value = cmbFaturarOrdemCascata.SelectedIndex
                .Fields.Item("X_VALIDAR_ESTOQUE_OUTRAS_ORDENS_PRODUCAO").Value = cmb_ValidarEstoqueOutrasOrdensProducao.SelectedIndex
                .Fields.Item("X_VALIDAR_PERIODO_CONTABIL_LANCAR_ORDENS_PRODUCAO").Value = cmb_ValidarPeriodoContabilOrdensProducao.SelectedIndex


                ' Blank or whitespace-only rules are stored as NULL, and Localizar leaves the text
                ' box untouched for NULL.
                If Trim(txt_Regra_Markup.Text) <> "" Then
                    .Fields.Item("DS_REGRA_MARKUP").Value = txt_Regra_Markup.Text
                Else
                    .Fields.Item("DS_REGRA_MARKUP").Value = DBNull.Value
                End If

                If Trim(txtRegraMarkupMinimo.Text) <> "" Then
                    .Fields.Item("DS_REGRA_MARKUP_MINIMO").Value = txtRegraMarkupMinimo.Text
                Else
                    .Fields.Item("DS_REGRA_MARKUP_MINIMO").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor rather than the local
                ' clock.
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row has no code on screen yet, so it is filled with the table's latest
            ' identity. This must happen before Localizar, which needs the code to reload.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_ORDEM_PRODUCAO")
            End If

            ' Reloading refreshes the view-only columns, such as descriptions and logins, and runs
            ' Controla_Botoes(4), which writes the change log.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is open. A pending AddNew or edit on the current row is cancelled, so the
            ' next save does not carry half-assigned fields.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Loads the configuration whose code is in the global Codigo_Pesquisado into the screen, then
    ''' switches to the saved-record button state. With 0 it returns and leaves the screen as it is.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbConfiguracao_Pedidos
                If .State = 1 Then .Close()
                ' Reopening closes any previous row first. Zeroing Codigo_Pesquisado right after
                ' means a later call without a new code does nothing.
                .Open("SELECT * FROM DBO.SEL_CONFIGURACOES_ORDEM_PRODUCAO WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0

                ' The RecordCount test works because Load set a client-side cursor. When no row is
                ' found, the screen stays as Type_Cast left it and the buttons are not changed.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Text columns are copied only when numeric, a date or non-NULL. Otherwise the
                ' control keeps its value from Type_Cast.
                If IsNumeric(.Fields.Item("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields.Item("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields.Item("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields.Item("CD_EMPRESA").Value
                If IsNumeric(.Fields.Item("CD_FILIAL").Value) Then txt_Filial.Text = .Fields.Item("CD_FILIAL").Value
                If Not IsDBNull(.Fields.Item("DS_REGRA_MARKUP").Value) Then txt_Regra_Markup.Text = .Fields.Item("DS_REGRA_MARKUP").Value
                If Not IsDBNull(.Fields.Item("DS_REGRA_MARKUP_MINIMO").Value) Then txtRegraMarkupMinimo.Text = .Fields.Item("DS_REGRA_MARKUP_MINIMO").Value

                ' These columns must be non-NULL and within each combo's item range.
                ' Convert.ToInt32 on DBNull throws, and so does an out-of-range SelectedIndex.
                ' Either sends control to the Catch before Controla_Botoes(4) runs.
                cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields.Item("X_VALIDA_ESTOQUE").Value)
                cmb_Validar_Estoque_Pedidos.SelectedIndex = Convert.ToInt32(.Fields.Item("X_VALIDA_ESTOQUE_SOMENTE_PEDIDOS").Value)
                cmb_Permitir_Produto_Consumo_Igual.SelectedIndex = Convert.ToInt32(.Fields.Item("X_PERMITIR_GRAVAR_PRODUTO_CONSUMO_IGUAL").Value)
                cmb_Metodo_Calculo_Custo_Consumo.SelectedIndex = Convert.ToInt32(.Fields.Item("NR_METODO_CALCULO_CUSTO_TOTAL_APONTADO_CONSUMO").Value)
                cmb_Gerar_OP_Diferenca_Saldo.SelectedIndex = Convert.ToInt32(.Fields.Item("X_GERAR_OP_DIFERENCA_QTDE_SOLICITADO").Value)
                cmb_Padrao_Atualizacao_Custo.SelectedIndex = Convert.ToInt32(.Fields.Item("X_PADRAO_ATUALIZA_FICHA_TECNICA").Value)
                cmb_CalcularEstoqueDataFinalizacao.SelectedIndex = Convert.ToInt32(.Fields.Item("X_CALCULAR_ESTOQUE_DATA_FINALIZACAO").Value)
                cmb_Validar_Produto_Consumo_Finalizar_OP.SelectedIndex = Convert.ToInt32(.Fields.Item("X_VALIDAR_PRODUTO_CONSUMO").Value)
                cmbOrdemCascata.SelectedIndex = Convert.ToInt32(.Fields.Item("X_GERAR_ORDEM_CASCATA").Value)
                cmbFaturarOrdemCascata.SelectedIndex = Convert.ToInt32(.Fields.Item("X_FATURAR_ORDEM_CASCATA").Value)
                cmb_ValidarEstoqueOutrasOrdensProducao.SelectedIndex = Convert.ToInt32(.Fields.Item("X_VALIDAR_ESTOQUE_OUTRAS_ORDENS_PRODUCAO").Value)
                cmb_ValidarPeriodoContabilOrdensProducao.SelectedIndex = Convert.ToInt32(.Fields.Item("X_VALIDAR_PERIODO_CONTABIL_LANCAR_ORDENS_PRODUCAO").Value)

                If IsDate(.Fields.Item("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields.Item("DT_CADASTRO").Value
                If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields.Item("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields.Item("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value
                If Not IsDBNull(.Fields.Item("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields.Item("DS_LOGINAT").Value
                If Not IsDBNull(.Fields.Item("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value

                If Not IsDBNull(.Fields.Item("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields.Item("DS_EMPRESA").Value
                If Not IsDBNull(.Fields.Item("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields.Item("DS_FILIAL").Value
            End With

            ' txt_DescCampo is what the Validating handlers compare against. Setting it from the
            ' active control's loaded text means leaving that field unchanged skips a new database
            ' lookup.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' This runs last, so the snapshot taken in case 4 holds every loaded value.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0, from Load and the New key, honours btn_Novo and offers to
    ''' save unsaved changes. Comando 2, from Excluir, skips both and closes the shared recordset,
    ''' so the next Gravar adds a row instead of editing the old one.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' Gravar may stop on validation or a duplicate. Novo continues and resets
                        ' the screen whatever happened there.
                        Call Gravar(Comando)
                    End If
                End If
            End If


            If Comando = 2 Then
                If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Fechamento do Form"
    ''' <summary>
    ''' Closes both recordsets if open (State 1) and drops the references before handing the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Configuracoes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alter rights are asked about unsaved changes, detected by Editar being
    ''' disabled. Cancel keeps the form open. Yes saves. No clears the error icons and, when the MDI
    ''' parent is closing, disposes the form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Configuracoes_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' Any error icon still on the form keeps it open. This applies after a Yes whose
                ' save failed validation, and also when no prompt was shown.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "KeyDown"
    ''' <summary>
    ''' Central dispatcher for the shortcut keys, and the toolbar buttons reach it through SendKeys.
    ''' Each branch fires only when Shift is not held (e.Shift = 0 means False), so Shift plus the
    ''' same key does nothing here.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then                                     'Teclas de Atalho Padrão (Novo)...
                e.Handled = False
                Novo(0)
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then                               'Teclas de Atalho Padrão (Salvar)...
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then                            'Teclas de Atalho Padrão (Localizar)...
                e.Handled = False
                ' Before searching, an editor with unsaved changes is offered a save when
                ' Verifica_Localizar returns True for the current code. Declining clears the error
                ' icons so the check below does not block the search.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_ORDEM_PRODUCAO", "CD_CONFIGURACAO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Remaining errors stop the search. frm_Nome tells the search form which screen
                ' called it. Localizar then loads whatever code Codigo_Pesquisado holds, and does
                ' nothing when it is still 0.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqOrdem_Producao_Configuracoes, "frm_Ordem_Producao_Configuracoes", False, False)

                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then                             'Teclas de Atalho Padrão (Imprimir)...
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then                               'Teclas de Atalho Padrão (Alterar)...
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then                              'Teclas de Atalho Padrão (Excluir)...
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then                             'Teclas de Atalho Padrão (Cancelar)...
                e.Handled = False
                If txt_Empresa.Enabled = True Then txt_Empresa.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then                              'Teclas de Atalho Padrão (Tab)...
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_ORDEM_PRODUCAO", "SEL_CONFIGURACOES_ORDEM_PRODUCAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then                                 'Teclas de Atalho Padrão (Sair)...
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes every key press to Enter_Tab for the whole form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Configuracoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must be loaded first, because Novo(0) calls Controla_Botoes, which reads
    ''' TbPermissoes. The recordset's connection and client cursor are set before Novo because
    ''' Gravar and Localizar open it without passing a connection.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Configuracoes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbConfiguracao_Pedidos
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is ADODB adUseClient, which Localizar needs for a usable RecordCount.
                .CursorLocation = 3
            End With

            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Menu Superior"
    ''' <summary>
    ''' Each toolbar button sends its shortcut key instead of calling the routine directly, so mouse
    ''' and keyboard share one path through the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Picks the first record to show. If another registration screen passed a code, that code is
    ''' loaded. Otherwise the configuration for the session's company and branch is loaded when one
    ''' exists. If none exists, the two codes and their descriptions are pre-filled for a new entry.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Configuracoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
            Application.DoEvents()

            ' Busca_Count is used only to decide whether a row exists. The code itself comes from
            ' Busca_Campo_Tabela with the same filter, and the returned text is converted on
            ' assignment to Codigo_Pesquisado.
            If Busca_Count("TBL_CONFIGURACOES_ORDEM_PRODUCAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_ORDEM_PRODUCAO", _
                    "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                Localizar()
            Else
                ' These values are set in code without passing through the fields' Validating
                ' handlers, so the descriptions are looked up directly.
                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                If IsNumeric(txt_Empresa.Text) Then
                    lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")
                End If
                If IsNumeric(txt_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Controles Campos - Empresa"
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The field-search key opens the same company search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unchanged value, compared with txt_DescCampo, skips the lookup. A non-numeric value
    ''' clears the description and flags the field without setting e.Cancel, so focus can leave and
    ''' Gravar's check catches it. An unknown code sets e.Cancel and keeps focus. Example: code 3
    ''' found fills lbl_Empresa and clears the icon with an empty message.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbEmpresas As New ADODB.Recordset
                Dim Comando_SQL As String
                With TbEmpresas
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Comando_SQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresas, Comando_SQL)
                Comando_SQL = String.Empty

                If TbEmpresas.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = TbEmpresas.Fields.Item("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The local recordset is closed here only after a successful query. When
                ' Abrir_RecordSet throws, control goes straight to the Catch.
                TbEmpresas.Close()
                TbEmpresas = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Controles Campos - Filial"
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            Call SemFocus(Me, txt_Filial, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty field is flagged before the txt_DescCampo comparison, so a blank branch is always
    ''' marked. Like the company field, a non-numeric value does not block focus, while an unknown
    ''' code does.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFiliais As New ADODB.Recordset
                Dim Comando_SQL As String
                With TbFiliais
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The branch lookup uses the company typed in txt_Empresa, or the session's
                ' Codigo_Empresa when none is typed.
                Comando_SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFiliais, Comando_SQL)
                Comando_SQL = String.Empty

                If TbFiliais.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbFiliais.Fields.Item("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbFiliais.Close()
                TbFiliais = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome identifies this form to the branch search it opens.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Log / Historico de Alterações"
    ''' <summary>
    ''' The change history is available only for a saved record, meaning a numeric code on screen.
    ''' frm_Nome tells the log search which screen it serves.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Controles Campos - Markup"

    Private Sub txt_Regra_Markup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Markup.GotFocus
        Call ComFocus(Me, txt_Regra_Markup, "Regra para Cálculo do Markup.", 0)
    End Sub

    Private Sub txt_Regra_Markup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Markup.KeyPress
        ' Each typed markup character is replaced by what Letras returns for it with False as the
        ' second argument.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Regra_Markup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regra_Markup.LostFocus
        Call SemFocus(Me, txt_Regra_Markup, 1)
    End Sub

    Private Sub txtRegraMarkupMinimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegraMarkupMinimo.GotFocus
        Call ComFocus(Me, txtRegraMarkupMinimo, "Regra para Cálculo do Markup.", 0)
    End Sub

    Private Sub txtRegraMarkupMinimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRegraMarkupMinimo.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txtRegraMarkupMinimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegraMarkupMinimo.LostFocus
        Call SemFocus(Me, txtRegraMarkupMinimo, 1)
    End Sub

    ''' <summary>
    ''' Both markup buttons open the same frm_Regra, and the suffix on frm_Chamou is what
    ''' distinguishes the main markup rule (_Regra_Markup) from the minimum one
    ''' (_Regra_MarkupMinimo).
    ''' </summary>
    Private Sub btn_Regra_Markup_Click(sender As Object, e As EventArgs) Handles btn_Regra_Markup.Click

        frm_Chamou = Me.Name & "_Regra_Markup"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btnRegraMarkupMinimo_Click(sender As Object, e As EventArgs) Handles btnRegraMarkupMinimo.Click

        frm_Chamou = Me.Name & "_Regra_MarkupMinimo"
        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

#End Region


End Class
