Imports ADODB

Public Class frm_Entidades_Configuracao_Impostos
    ''' <summary>
    ''' Recordset for the row on screen: Localizar opens it on the view for one CD_CONFIGURACAO,
    ''' Gravar opens it empty when closed and writes through it, and Novo(2) closes it so the next
    ''' save starts from AddNew.
    ''' </summary>
    Private TbValorPautaItens As New ADODB.Recordset
    ''' <summary>
    ''' Only given a connection in Load and closed in FormClosed; no other shown code reads it.
    ''' </summary>
    Private TbValorPauta_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user; X_INCLUIR, X_ALTERAR and X_EXCLUIR drive which
    ''' buttons are enabled, so it must be filled (Load does this first) before Controla_Botoes,
    ''' Relatorio or FormClosing read its fields.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index remembered from the last double-click, used by Carrega_Grid_Itens to reselect
    ''' that row after a reload; Excluir lowers it by one.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Loaded in Load from the system default configuration; when True, txt_Produto_Validating runs
    ''' a second, wider product search if the first finds nothing.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Snapshot of the screen values taken by Controla_Botoes(4); together with
    ''' Vetor_Dados_Anterior it feeds the change-history write.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot. A one-element array means there is no baseline yet, so Controla_Botoes(4)
    ''' skips the history write; Controla_Botoes(1) resets it to that state.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

#Region "Funções"

    ''' <summary>
    ''' Opens the permission view filtered by this form's Name and the logged user, then marks the
    ''' window title as read-only when all three flags are False. Load uses
    ''' Procedures.Get_Permissao_Usuario to fill TbPermissoes.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is the client-side cursor location, which gives the recordset a usable
                ' RecordCount.
                .CursorLocation = 3   ' adUseClient

                Dim Qr_Sql As String
                Qr_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                "WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , TbPermissoes, Qr_Sql)
                Qr_Sql = String.Empty

                ' Reading the fields assumes the query returned a row; if none is found, the field
                ' access raises and the Catch reports it.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Takes the toolbar icons from the shared image list on frm_Principal by fixed index, so a
    ''' reordering of that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Passa as Imagens para as barras de Ferramentas.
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
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Applies a screen state: 1 prepares a blank new record, 3 opens the loaded record for
    ''' editing, 4 shows a loaded record read-only and records changes. Any other value only updates
    ''' the status text. When the user has none of the include, delete or alter rights, the form is
    ''' locked in every state.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Read-only users get Habilita_Campo(2) and every editing button disabled,
                ' whichever state was requested.
                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1
                        ' Without X_INCLUIR a new record can still be shown, but Habilita_Campo
                        ' gets 2 and Save and Delete stay off, so nothing can be typed in or
                        ' stored.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element means the first
                        ' Controla_Botoes(4) after this (once the new record is saved and
                        ' reloaded) only stores a baseline and writes no history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Focus is moved only when the box is enabled, since Focus on a disabled
                        ' control has no effect.
                        If txt_Produto.Enabled Then txt_Produto.Focus()

                        ' Zero-fills and formats the numeric fields so the blank record shows 0.00
                        ' rather than empty boxes.
                        Formata_Campos()

                        ' A new record always belongs to the entity currently open on
                        ' frm_Fornecedor.
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without X_ALTERAR nothing changes, so the record stays read-only and the
                        ' buttons keep their view-state values.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            ' Delete in edit mode needs its own right; X_ALTERAR alone does not
                            ' allow removing the row.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    Case 4

                        ' View state: Habilita_Campo gets 2 and only New and Edit may be offered,
                        ' depending on rights; Save, Delete and Cancel are off.
                        Procedures.Habilita_Campo(2, Me)

                        ' Ativa Botões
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

                        ' Takes a fresh snapshot of the screen once the loaded record is
                        ' displayed.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        ' Example: load record 10 → the baseline has one element, so no write and
                        ' the snapshot becomes the baseline; edit and save → Localizar runs
                        ' Controla_Botoes(4) again, the baseline now has more than one element,
                        ' and the old and new snapshots are passed to Grava_Vetor_Dados_Tela with
                        ' the ID in lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_CONFIGURACAO_IMPOSTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the configuration on screen. An unsaved record is saved first, and printing stops if
    ''' that save did not produce an ID. A record being edited (Edit button off) is saved only if
    ''' the user agrees. It then filters the report formula to the current CD_CONFIGURACAO.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                ' Gravar leaves lbl_ID non-numeric when it exits early (failed validation or Save
                ' disabled), so there is no row to print.
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' With Edit disabled the record is in edit or new state, so the screen may hold
                ' unsaved changes.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Opens the print settings form before the shared report formula is set.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Example: with lbl_ID showing 42 the filter becomes
            ' {SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS.CD_CONFIGURACAO} = 42, so the report prints
            ' only this row.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS.CD_CONFIGURACAO} = " & lbl_ID.Text

            ' Chama Rotina de Relatorios.
            Centra_Relatorio("rel_Grade_Tributaria.lay", "GRADE TRIBUTÁRIA.", "Relatório de Grade Tributária", New Opcoes_Relatorio(True, True), "", 0)


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Enters edit state only when the Edit button is enabled, which Controla_Botoes(4) allows only
    ''' with X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Produto.Enabled Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Discards screen edits. A saved record is reloaded from the database through Localizar. An
    ''' unsaved one is reset to a blank new record.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads its key from the shared Codigo_Pesquisado, so the key is set
                ' first.
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Call Localizar()
            Else
                ' Runs before Controla_Botoes(1), so the blank-record setup starts from whatever
                ' Type_Cast leaves on the form.
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the saved record after a confirmation whose default answer is No. For an unsaved
    ''' record it only asks whether to drop the entry. Either way it reloads the grid and resets to
    ''' a blank record with Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            Dim Mensagem As String

            If IsNumeric(lbl_ID.Text) Then

                ' The prompt names the record by its CME description label.
                Mensagem = "Confirma Exclusão do Valor de Pauta : " & lbl_CME_Entradas_FUF.Text & "?"

                If MsgBox(Mensagem, vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Procedures.Loading_Inicia(False)

                ' Delete is keyed only by CD_CONFIGURACAO, taken from lbl_ID, which was checked to
                ' be numeric above.
                Procedures.Deleta_Dados("TBL_ENTIDADES_CONFIGURACAO_IMPOSTOS", "(CD_CONFIGURACAO = " & lbl_ID.Text & ")")

                ' Example: row 3 was double-clicked, so Linha_Atual is 3; after the delete it is 2
                ' and the reloaded grid selects row 2. From 0 it becomes -1, which
                ' Carrega_Grid_Itens ignores because it only reselects above 0.
                Linha_Atual = Linha_Atual - 1

            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Carrega_Grid_Itens()

            ' Novo(2) closes TbValorPautaItens, so the next save opens an empty recordset and adds
            ' a new row instead of updating the deleted one.
            Novo(2)

            If (txt_Produto.Enabled) Then txt_Produto.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Validates and saves the screen. It updates the row open in TbValorPautaItens, or adds one
    ''' when lbl_ID holds no ID, then reloads the saved row through Localizar and refreshes the
    ''' grid. Callers detect an aborted save by lbl_ID still being non-numeric or by Save still
    ''' being enabled. The Comando argument is not read.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab so focus leaves the field being typed in, which lets that field's own
            ' leave and validation handling take place.
            SendKeys.Send("{TAB}")

            ' Guarantees every numeric box holds a number, so the CType conversions to Double
            ' below do not fail on empty text.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A configuration must point to a product or a subgroup; either one is enough, and
            ' both may be filled.
            If Not IsNumeric(txt_Produto.Text) And Not IsNumeric(txt_SubGrupo.Text) Then
                MsgBox("INFORME O CÓDIGO DO PRODUTO OU SUBGRUPO!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Any error icon left by a Validating handler (unknown product, subgroup or CME)
            ' blocks the save and sends focus to the field in error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim Qr_Sql As String = ""

            With TbValorPautaItens
                ' When nothing is open, a query for CD_CONFIGURACAO = 0 returns an empty but
                ' updatable recordset with the table's columns, ready for AddNew.
                If .State = ObjectStateEnum.adStateClosed Then

                    Qr_Sql = "SELECT * FROM DBO.TBL_ENTIDADES_CONFIGURACAO_IMPOSTOS WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Qr_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Qr_Sql = String.Empty

                End If

                ' The creating user is set only on insert; CD_USUARIOAT below is written on every
                ' save.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' The entity code comes from ed_Entidade, filled by Carrega_Dados_Cabecalho from
                ' frm_Fornecedor.
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("NR_PERCENTUAL_RED_ICMS").Value = CType(txt_PrRed_ICMS.Text, Double)

                .Fields("NR_PERCENTUAL_RED_ICMSST").Value = CType(txt_PrRed_ICMSST.Text, Double)
                .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CType(txt_PrMargem_ST.Text, Double)
                .Fields("AL_IPI").Value = CType(txt_AlIPI.Text, Double)
                .Fields("AL_ICMS").Value = CType(txt_Aliquota_ICMS.Text, Double)
                .Fields("AL_ICMS_SUBST").Value = CType(txt_Aliquota_ICMSST.Text, Double)

                ' Optional codes are stored as NULL when the box is not numeric, for example
                ' empty.
                If IsNumeric(txt_CME_Entradas_FUF.Text) Then
                    .Fields("CD_CME_ENTRADA").Value = txt_CME_Entradas_FUF.Text
                Else
                    .Fields("CD_CME_ENTRADA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Produto.Text) Then
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                Else
                    .Fields("CD_MATERIAL").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_SubGrupo.Text) Then
                    .Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
                Else
                    .Fields("CD_SUBGRUPO").Value = System.DBNull.Value
                End If


                ' Blank or whitespace-only observations are stored as NULL, not as an empty
                ' string.
                If Not Trim(txt_OBS.Text) = "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update time is taken from the database server, not from this machine's
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For an insert the new key is read from the table's identity after Update, shown in
            ' lbl_ID, and used to reload. Both branches reload, so the screen shows the stored
            ' values and Controla_Botoes(4) records the change history.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_ENTIDADES_CONFIGURACAO_IMPOSTOS")
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If

            Carrega_Grid_Itens()

            ' When this global flag is set, the New key is sent so a fresh record starts right
            ' after each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 is adStateOpen; pending edits are cancelled only while the recordset is open
            ' and positioned on a row.
            If TbValorPautaItens.State = 1 AndAlso Not TbValorPautaItens.BOF AndAlso Not TbValorPautaItens.EOF Then TbValorPautaItens.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose key is in the shared Codigo_Pesquisado into the fields and labels, then
    ''' refreshes the header and grid and switches to view state. A key of 0 does nothing.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Dim Qr_Sql As String

            With TbValorPautaItens
                ' The recordset may still be open from an earlier load or save, and it must be
                ' closed before it can be reopened.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Qr_Sql = "SELECT * FROM DBO.SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS " &
                                "WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"

                ' The view's columns include the CD_ codes and also DS_ descriptions and user
                ' logins. Gravar later writes through this same recordset.
                .Open(Qr_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Cleared at once so the stale key is not reused by a later call.
                Codigo_Pesquisado = 0
                Qr_Sql = String.Empty

                ' Trata dados
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a number, date or non-null value, so
                ' NULL columns leave the box as it was after Type_Cast.
                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then
                    lbl_ID.Text = .Fields("CD_CONFIGURACAO").Value
                End If

                If IsNumeric(.Fields("CD_CME_ENTRADA").Value) Then
                    txt_CME_Entradas_FUF.Text = .Fields("CD_CME_ENTRADA").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(.Fields("CD_SUBGRUPO").Value) Then
                    txt_SubGrupo.Text = .Fields("CD_SUBGRUPO").Value
                End If

                If IsNumeric(.Fields("NR_PERCENTUAL_RED_ICMS").Value) Then
                    txt_PrRed_ICMS.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                End If

                If IsNumeric(.Fields("NR_PERCENTUAL_RED_ICMSST").Value) Then
                    txt_PrRed_ICMSST.Text = .Fields("NR_PERCENTUAL_RED_ICMSST").Value
                End If

                If IsNumeric(.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then
                    txt_PrMargem_ST.Text = .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value
                End If

                If IsNumeric(.Fields("AL_IPI").Value) Then
                    txt_AlIPI.Text = .Fields("AL_IPI").Value
                End If

                If IsNumeric(.Fields("AL_ICMS").Value) Then
                    txt_Aliquota_ICMS.Text = .Fields("AL_ICMS").Value
                End If

                If IsNumeric(.Fields("AL_ICMS_SUBST").Value) Then
                    txt_Aliquota_ICMSST.Text = .Fields("AL_ICMS_SUBST").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                ' Dates are copied only when IsDate accepts them, so a NULL update date leaves the
                ' label unchanged.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Descriptive labels come from the view's joined columns, so the saved codes show
                ' their names without another lookup.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_CME_ENTRADA").Value) Then lbl_CME_Entradas_FUF.Text = .Fields("DS_CME_ENTRADA").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value

            End With

            ' Entity code and name are always reset from frm_Fornecedor, not from the loaded row.
            Carrega_Dados_Cabecalho()

            ' The grid reload also ends the loading indicator started above.
            Call Carrega_Grid_Itens()

            ' Runs last so the change snapshot is taken after every field has been filled.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request: it is ignored when New is disabled and
    ''' offers to save a record being edited. Comando 2 comes from Excluir and closes
    ''' TbValorPautaItens so the next save inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' A completed save ends in Controla_Botoes(4), which disables Save. Save
                        ' still being enabled means Gravar stopped early, so the screen is kept
                        ' for the user to fix.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            ' Reinicializa Recordset
            With TbValorPautaItens
                If Comando = 2 Then ' Cancelar
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                End If
            End With

            Call Procedures.Type_Cast(Me)

            Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the entity code and name from the frm_Fornecedor instance, so this form expects that
    ''' form's lbl_Cod and txt_Entidade to hold the supplier being configured.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Fornecedor.lbl_Cod.Text
            lbl_Entidade.Text = frm_Fornecedor.txt_Entidade.Text

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces any non-numeric rate or percentage text with 0 and then reformats each box. Rates
    ''' and margin use the "Standard" named format (two decimals with thousands separators), and the
    ''' two reduction percentages use four decimals. Example: "12,5" in a pt-BR culture becomes
    ''' "12,50" in txt_AlIPI, and "33,3333" stays "33,3333" in txt_PrRed_ICMS.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' The zero-fill runs before the formatting because CDbl below would fail on empty or
            ' non-numeric text.
            If Not IsNumeric(txt_Aliquota_ICMS.Text) Then txt_Aliquota_ICMS.Text = 0
            If Not IsNumeric(txt_Aliquota_ICMSST.Text) Then txt_Aliquota_ICMSST.Text = 0
            If Not IsNumeric(txt_AlIPI.Text) Then txt_AlIPI.Text = 0
            If Not IsNumeric(txt_PrMargem_ST.Text) Then txt_PrMargem_ST.Text = 0
            If Not IsNumeric(txt_PrRed_ICMS.Text) Then txt_PrRed_ICMS.Text = 0
            If Not IsNumeric(txt_PrRed_ICMSST.Text) Then txt_PrRed_ICMSST.Text = 0

            txt_AlIPI.Text = Format(CDbl(txt_AlIPI.Text), "Standard")
            txt_PrMargem_ST.Text = Format(CDbl(txt_PrMargem_ST.Text), "Standard")
            txt_PrRed_ICMS.Text = Format(CDbl(txt_PrRed_ICMS.Text), "#,####0.0000")
            txt_PrRed_ICMSST.Text = Format(CDbl(txt_PrRed_ICMSST.Text), "#,####0.0000")
            ' The two ICMS boxes pass their text to Format directly, while the other boxes convert
            ' with CDbl first.
            txt_Aliquota_ICMS.Text = Format(txt_Aliquota_ICMS.Text, "Standard")
            txt_Aliquota_ICMSST.Text = Format(txt_Aliquota_ICMSST.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every configuration row of the current entity in dgv_Detalhamento through a new
    ''' DataSet and BindingSource on each call, then reselects the row remembered in Linha_Atual.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim MyDataSet As New DataSet
            Dim Si As New BindingSource
            Dim Qr_Sql As String

            Qr_Sql = "SELECT * FROM DBO.SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS " &
                        "WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") "

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Procedures.Set_Data_Pesquisa(Qr_Sql, MyDataSet, "SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS")

            Si.DataSource = MyDataSet
            Si.DataMember = MyDataSet.Tables("SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS").TableName

            dgv_Detalhamento.DataSource = Si

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected first because the grid selects it on binding. The remembered
                ' row is selected only above 0; an index at or past RowCount raises an exception
                ' that the Catch reports.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Procedures.Loading_Fim(False)

            Qr_Sql = String.Empty

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Aligns the header cells of the numeric columns by column name. Shown calls this before the
    ''' first grid load, so the named columns must already exist in the grid at that point; a
    ''' missing name throws and is reported.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns("CD_CME_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("AL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_ICMS_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_PERCENTUAL_RED_ICMSST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With automatic column generation off, binding the view does not add its remaining
            ' columns to the grid.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Closes each ADODB recordset that is still open and drops the references, then hands the form
    ''' to Procedures.Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Configuracao_Impostos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' ============================================================================================================
        '   Fechamento do Formulário - 
        ' ============================================================================================================
        Try

            With TbValorPautaItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            TbValorPautaItens = Nothing

            With TbValorPauta_Total
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            TbValorPauta_Total = Nothing

            With TbPermissoes
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                TbPermissoes = Nothing
            End With

            Procedures.Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Central command dispatcher. Each Cd_ key pressed without Shift runs one action, and the
    ''' toolbar Click handlers reach this same code by sending those keys. Keys with Shift, or keys
    ''' not listed, are ignored here.
    ''' </summary>
    Private Sub frm_Entidades_Configuracao_Impostos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            Dim KeyID As Integer = e.KeyCode

            If KeyID = Cd_Novo And (Not e.Shift) Then
                e.Handled = False

                ' Focus moves to the product box before Novo so the new record starts there, when
                ' that box is enabled.
                If txt_Produto.Enabled Then txt_Produto.Focus()

                Call Novo(0)

            ElseIf KeyID = Cd_Salvar And (Not e.Shift) Then
                e.Handled = False
                Call Gravar(0)

            ElseIf KeyID = Cd_Imprimir And (Not e.Shift) Then
                e.Handled = False
                Call Relatorio()

            ElseIf KeyID = Cd_Editar And (Not e.Shift) Then
                e.Handled = False
                Call Alterar()

            ElseIf KeyID = Cd_Excluir And (Not e.Shift) Then
                e.Handled = False
                Call Excluir()

            ElseIf KeyID = Cd_Cancelar And (Not e.Shift) Then
                e.Handled = False

                If txt_Produto.Enabled Then txt_Produto.Focus()

                Call Cancelar()

            ElseIf KeyID = Cd_InfoTab And (Not e.Shift) Then
                e.Handled = False
                ' Shows table information for both the stored table and the view this form reads.
                Informacao_Tabelas(Me, "TBL_ENTIDADES_CONFIGURACAO_IMPOSTOS", "SEL_ENTIDADES_CONFIGURACAO_IMPOSTOS")

            ElseIf KeyID = Cd_Sair And (Not e.Shift) Then
                e.Handled = False
                Call Me.Close()

            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Entidades_Configuracao_Impostos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ================================================
        ' Trata Tecla Enter
        ' ================================================
        Try
            ' Enter_Tab receives every key press on the form so Enter can be handled as a field
            ' move.
            Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' When opened with frm_Nome "CHAMOU_CADASTRO" and a key in Codigo_Pesquisado, the form loads
    ''' that record directly. Localizar already refreshes the header and grid, and the return skips
    ''' header alignment and maximizing. Otherwise it aligns headers, loads the entity header and
    ''' grid, and maximizes.
    ''' </summary>
    Private Sub frm_Entidades_Configuracao_Impostos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If (Codigo_Pesquisado) > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Setup order matters: permissions come first because Novo(0) at the end reaches
    ''' Controla_Botoes, which reads TbPermissoes. Both working recordsets get the shared connection
    ''' and a client cursor before any query.
    ''' </summary>
    Private Sub frm_Entidades_Configuracao_Impostos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ================================================
        'Carrega Primeira Tela
        ' ================================================

        Try
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            Procedures.Cria_TxtFoco(Me)

            With TbValorPautaItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3   ' adUseClient
            End With

            With TbValorPauta_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3   ' adUseClient
            End With

            Dim Ds_ConfiguracaoPadrao As New DataSet
            ' The flag is set only when the default configuration returns a table with at least
            ' one row. Otherwise it keeps its False default.
            Ds_ConfiguracaoPadrao = Get_Configuracoes_Padrao_Sistema()

            If Ds_ConfiguracaoPadrao.Tables.Count > 0 Then
                If Ds_ConfiguracaoPadrao.Tables(0).Rows.Count > 0 Then
                    ' The column value is converted through its string form, so CBool accepts text
                    ' such as "True" or "False" and fails on NULL, which the Catch reports.
                    Me.X_Pesquisa_Cod_Identificacao_Vinculado = CBool(Ds_ConfiguracaoPadrao.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString)
                End If
            End If

            ' Opens the form in new-record state, subject to the same New and Edit button checks
            ' as a user request.
            Call Novo(0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Guards closing while a record may be unsaved, checked only for users with X_Alterar. Edit
    ''' off means new or edit state, so the user gets Yes/No/Cancel with Cancel as the default.
    ''' After that, closing is blocked while error icons remain on the form.
    ''' </summary>
    Private Sub frm_Entidades_Configuracao_Impostos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & (Chr(13)) & "Salvar Registro?", vbYesNoCancel + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        ' Cancel stops the close and keeps the screen as it is.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            ' If the save stops on validation, the error icons stay and the check
                            ' below keeps the form open.
                            Call Gravar(0)
                        Case vbNo
                            ' Discarding clears the shared error icons, so leftover errors from
                            ' fields no one will save do not block the close.
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, this child is disposed here.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#Region "Botões"
    ''' <summary>
    ''' Each toolbar button sends the key mapped to its command, found by Busca_Descricao_Tecla, so
    ''' the action runs through the form's KeyDown handler with its Shift check.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Grid"

    ''' <summary>
    ''' Loads the double-clicked grid row and remembers its index so later grid reloads reselect it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' CD_CONFIGURACAO must be one of the grid's data columns; it is the key Localizar
            ' reads from Codigo_Pesquisado.
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_CONFIGURACAO").Value)

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' The change log opens only for a saved record. frm_Nome tells the log search which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

#End Region

#Region "Entradas de Texto"

#Region "IPI"

    Private Sub txt_AlIPI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlIPI.GotFocus

        Call ComFocus(Me, txt_AlIPI, "Informe o % do IPI.")

    End Sub

    Private Sub txt_AlIPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlIPI.LostFocus

        Call SemFocus(Me, txt_AlIPI)

    End Sub

    ''' <summary>
    ''' NumerosD receives the key and the current text of the active control and returns the
    ''' character to keep. The same filter is used on each decimal box.
    ''' </summary>
    Private Sub txt_AlIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlIPI.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AlIPI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AlIPI.Validating

        Try
            ' Validation is skipped while the text equals the shared txt_DescCampo value.
            If txt_AlIPI.Text = txt_DescCampo Then Exit Sub

            ' A positive IPI rate clears any error icon on the box; zero or negative leaves any
            ' existing icon as it is.
            If CDbl(txt_AlIPI.Text) > CDbl(0) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_AlIPI, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Reformats every numeric box, not just this one, so all of them stay zero-filled.
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

    Private Sub txt_PrMargem_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus
        Call ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária - MVA Empresas Normais.")
    End Sub

    Private Sub txt_PrMargem_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMargem_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus
        Call SemFocus(Me, txt_PrMargem_ST)
    End Sub

    Private Sub txt_PrMargem_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating

        Try
            If txt_PrMargem_ST.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_PrRed_ICMS_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrRed_ICMS.GotFocus
        Call ComFocus(Me, txt_PrRed_ICMS, "Percentual Redução Base ICMS.")
    End Sub

    Private Sub txt_PrRed_ICMS_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrRed_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrRed_ICMS_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_PrRed_ICMS.LostFocus
        Call SemFocus(Me, txt_PrRed_ICMS)
    End Sub

    Private Sub txt_PrRed_ICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ICMS.Validating

        Try
            If txt_PrRed_ICMS.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_PrRed_ICMSST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ICMSST.GotFocus
        Call ComFocus(Me, txt_PrRed_ICMSST, "Percentual Redução Base ICMS.")
    End Sub

    Private Sub txt_PrRed_ICMSST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrRed_ICMSST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrRed_ICMSST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ICMSST.LostFocus
        Call SemFocus(Me, txt_PrRed_ICMSST)
    End Sub

    Private Sub txt_PrRed_ICMSST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ICMSST.Validating

        Try
            If txt_PrRed_ICMSST.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Aliquota_ICMS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Aliquota_ICMS.LostFocus
        Call SemFocus(Me, txt_Aliquota_ICMS)
    End Sub

    Private Sub txt_Aliquota_ICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMS.Validating

        Try
            If txt_Aliquota_ICMS.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Aliquota_ICMSST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Aliquota_ICMSST.GotFocus
        Call ComFocus(Me, txt_Aliquota_ICMSST, "Aliquota de ICMS.")
    End Sub

    Private Sub txt_Aliquota_ICMSST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMSST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMSST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Aliquota_ICMSST.LostFocus
        Call SemFocus(Me, txt_Aliquota_ICMSST)
    End Sub

    Private Sub txt_Aliquota_ICMSST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMSST.Validating

        Try
            If txt_Aliquota_ICMSST.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 1)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub

    ''' <summary>
    ''' Handles keys in the observations box. Control combinations are left to the text box. Enter
    ''' saves in place of a new line: an unsaved record is saved directly, and a record being edited
    ''' is saved after a confirmation whose default is No. The search key opens the standard message
    ''' search.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        Try
            If e.Modifiers = Keys.Control Then Exit Sub

            If (e.KeyCode = Keys.Enter) Then
                ' Suppressing the key keeps Enter from inserting a line break into the
                ' observations.
                e.SuppressKeyPress = True
                If IsNumeric(lbl_ID.Text) = False Then
                    Gravar(0)
                    If IsNumeric(lbl_ID.Text) = False Then
                        Exit Sub
                    End If

                ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            ElseIf (e.KeyCode = Cd_Campo_Pesq) Then
                ' The "_Mensagem" suffix tells the search form which caller and field to return a
                ' message text to.
                Variaveis.frm_Nome = Me.Name & "_Mensagem"
                Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem")

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#Region "CME"

    Private Sub txt_CME_Entradas_FUF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME_Entradas_FUF.GotFocus
        Call ComFocus(Me, txt_CME_Entradas_FUF, "Código da Natureza de Entrada.")
    End Sub

    Private Sub txt_CME_Entradas_FUF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME_Entradas_FUF.LostFocus
        Call SemFocus(Me, txt_CME_Entradas_FUF)
    End Sub

    Private Sub txt_CME_Entradas_FUF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Entradas_FUF.KeyDown

        Try
            ' The search key in the code box opens the same CME search as the button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Entradas_FUF_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_CME_Entradas_FUF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Entradas_FUF.KeyPress
        ' Numeros filters the key for this integer code box; unlike NumerosD it does not receive
        ' the current text.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks the typed code up in TBL_CME for this company with CD_TRANSACAO = 1 and shows its
    ''' description. An unknown code gets an error icon and e.Cancel, which holds focus in the box.
    ''' Empty or non-numeric text clears the label and the error.
    ''' </summary>
    Private Sub txt_CME_Entradas_FUF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Entradas_FUF.Validating

        Try
            If txt_CME_Entradas_FUF.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_CME_Entradas_FUF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                Application.DoEvents()

                Dim TbCME_FUF As New ADODB.Recordset
                Dim Qr_Sql As String

                With TbCME_FUF
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3   ' adUseClient

                    ' IsNumeric above is what keeps the unquoted CD_CME comparison valid.
                    Qr_Sql = "SELECT DS_CME FROM DBO.TBL_CME " &
                           "WHERE (CD_CME = " & txt_CME_Entradas_FUF.Text & ") " &
                             "AND (CD_TRANSACAO = 1) " &
                             "AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , TbCME_FUF, Qr_Sql)
                    Qr_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description shown here also appears in Excluir's delete
                        ' confirmation.
                        lbl_CME_Entradas_FUF.Text = .Fields("DS_CME").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbCME_FUF = Nothing

            Else
                lbl_CME_Entradas_FUF.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_CME_Entradas_FUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Entradas_FUF.Click

        Try
            ' The "_CME_Entradas" suffix tells the CME search which field of this form to fill.
            Variaveis.frm_Nome = Me.Name & "_CME_Entradas"
            Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.")
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras receives the character and True and returns the character to keep, so this box is
        ' filtered differently from the numeric boxes.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, True))
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' A numeric entry is matched against the material code, barcode or identification code of
    ''' active materials, and its description is shown. When the vinculado search flag is on and
    ''' nothing matches, the search is run again with the extra condition from
    ''' Get_Materiais_Codigo_Identificacao. Non-numeric text opens the materials search form instead
    ''' and is cleared if that returns no numeric code.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()
                Dim TbMateriais As New ADODB.Recordset
                Dim Qr_Sql As String = ""

                With TbMateriais
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3   ' adUseClient

                    ' Example: typing 7891000 matches CD_MATERIAL 7891000, CD_CODBARRA '7891000'
                    ' or CD_IDENTIFICACAO '7891000'. The first comparison is unquoted, so this
                    ' query is built only after IsNumeric passes.
                    Qr_Sql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS " &
                             "WHERE (CD_MATERIAL = " & txt_Produto.Text & " " &
                                    "OR CD_CODBARRA = '" & txt_Produto.Text & "' " &
                                    "OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') " &
                               "AND (X_ATIVO = 1)"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , TbMateriais, Qr_Sql)
                    Qr_Sql = String.Empty

                    If X_Pesquisa_Cod_Identificacao_Vinculado AndAlso TbMateriais.RecordCount = 0 Then
                        ' The recordset is closed before Abrir_RecordSet reuses it for the second
                        ' query.
                        If TbMateriais.State = ADODB.ObjectStateEnum.adStateOpen Then TbMateriais.Close()

                        Qr_Sql = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS " &
                                     "WHERE (CD_MATERIAL = " & txt_Produto.Text & " " &
                                            "OR CD_CODBARRA = '" & txt_Produto.Text & "' " &
                                            "OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Funcoes.Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " &
                                       "AND (X_ATIVO = 1)"

                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , TbMateriais, Qr_Sql)
                        Qr_Sql = String.Empty
                    End If

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' e.Cancel holds focus in the box, and the error icon also blocks Gravar
                        ' until a valid code is entered.
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbMateriais = Nothing

            ElseIf txt_Produto.Text <> "" Then
                ' frm_Nome tells the materials search which form to return the chosen code to,
                ' which it writes into txt_Produto.
                Variaveis.frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

                ' Text is still non-numeric here only when the search returned no code, so the
                ' typed words are dropped.
                If Not IsNumeric(txt_Produto.Text) Then ' se não encontrou código
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""

                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Produto.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Reformats the numeric boxes after each product check.
            Formata_Campos()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click

        Try
            Variaveis.frm_Nome = Me.Name
            ' After the search, the boxes are reformatted only when a numeric code came back.
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

            If IsNumeric(txt_Produto.Text) Then
                Formata_Campos()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#Region "SubGrupo"
    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ' The extra argument 1 is passed to ComFocus here and to SemFocus below, as in the
        ' observations box.
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed code against TBL_MATERIAIS_SUBGRUPO and shows its description. An unknown
    ''' code gets an error icon and holds focus; non-numeric text clears the label and the error.
    ''' There is no company filter here, unlike the CME lookup.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

        Try
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                Application.DoEvents()

                Dim Tb_SubGrupo As New ADODB.Recordset
                Dim Qr_Sql As String

                With Tb_SubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3   ' adUseClient

                    ' The code is placed unquoted, so IsNumeric above is required for the SQL to
                    ' be valid.
                    Qr_Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO " &
                              "WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Tb_SubGrupo, Qr_Sql)
                    Qr_Sql = String.Empty

                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tb_SubGrupo = Nothing
            Else
                lbl_SubGrupo.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As System.EventArgs) Handles btn_SubGrupo.Click

        Try
            ' frm_Nome tells the subgroup search which form to return the chosen code to.
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
#End Region

#End Region

End Class
