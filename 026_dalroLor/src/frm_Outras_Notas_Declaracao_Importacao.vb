' Edits the import declaration attached to the note open in frm_Outras_Notas. Load copies that
' note's header. It then either loads the existing declaration by note code through Localizar or
' prepares a blank entry through Novo. Each toolbar button sends the shortcut key for its action,
' so Novo, Gravar, Alterar, Excluir, Cancelar and Relatorio all run from the form's KeyDown
' handler. TbImportacao is the one recordset shared by Gravar, Localizar and Novo. Button states
' come from Controla_Botoes, which combines the permission row loaded in Load with the parent
' note's status field; after each load it takes a screen snapshot and passes it, with the previous
' one, to Grava_Vetor_Dados_Tela.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bancos
Imports Mivorio.Empresarial.Constantes

Public Class frm_Outras_Notas_Declaracao_Importacao

    ''' <summary>
    ''' Shared cursor for the declaration row. Load gives it a connection and a client-side cursor,
    ''' and Localizar reopens it on the SEL_ view for one note. Gravar opens it on the base table
    ''' only when it is closed, and writes through it. Novo(2) closes it after a deletion.
    ''' </summary>
    Private TbImportacao As New ADODB.Recordset
    ''' <summary>
    ''' User permission row filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags are read by Controla_Botoes, Relatorio and FormClosing, so those depend on
    ''' Load having run first.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots used for change logging. Mode 1 of Controla_Botoes shrinks both arrays to
    ''' one element. Mode 4 refills Vetor_Dados_Atual and calls Grava_Vetor_Dados_Tela only when the
    ''' previous snapshot has more than one element, so the first load after a reset stores a
    ''' baseline without logging.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Private Sub Carrega_Imagens()
        Try

            ' Images are taken by fixed position from the main form's shared image list, so these
            ' indexes must follow that list's order.
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            Me.btn_Dados_Importacao.Image = frm_Principal.img_Menus.Images(10)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            ' Methods with a Try block in this class all report errors the same way: the exception
            ' message plus the current method's name, obtained through reflection, is passed with
            ' the form name to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            ' Comando selects the state: 1 for a new entry, 3 for editing, 4 after a record has
            ' been loaded. Other values match no Case, but the saved-record check after the Select
            ' still runs.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With none of the three permissions the fields stay locked and the editing buttons
            ' stay off, whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me) 'Trava os Campos

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1  'NOVO/INCLUIR

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me) 'Habilita os Campos
                            Me.btn_Salvar.Enabled = True
                            ' Excluir is enabled for a new entry as well, because Excluir treats
                            ' an unsaved entry as a cancel and asks "Cancelar Cadastro?" instead
                            ' of deleting.
                            Me.btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me) 'Trava os Campos
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False

                        End If

                        ' Resetting both snapshots to one element means the next mode-4 pass only
                        ' stores a baseline. Reloading a freshly saved new record is therefore not
                        ' logged as a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False 'Novo
                        Me.btn_Editar.Enabled = False 'Editar
                        Me.btn_Cancelar.Enabled = True   'Cancelar

                        frm_Principal.ErrorProvider.Clear()

                    Case 3  'EDITAR/ALTERAR

                        ' Without X_ALTERAR, mode 3 changes nothing and the buttons keep their
                        ' previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me) 'Habilita os Campos

                            Me.btn_Salvar.Enabled = True    'Salvar

                            Me.btn_Editar.Enabled = False   'Editar

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                Me.btn_Excluir.Enabled = True   'Excluir

                            Else

                                Me.btn_Excluir.Enabled = False   'Excluir

                            End If

                            Me.btn_Cancelar.Enabled = True   'Cancelar
                        End If

                    Case 4  'SAIR/CANCELAR

                        ' Mode 4 returns to a read-only view: fields are locked and Novo and
                        ' Editar follow their own permissions.
                        Call Habilita_Campo(2, Me) 'Trava os Campos

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False   'Salvar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Me.btn_Editar.Enabled = True    'Editar
                        Else

                            Me.btn_Editar.Enabled = False    'Editar
                        End If

                        Me.btn_Excluir.Enabled = False   'Excluir
                        Me.btn_Cancelar.Enabled = False   'Cancelar

                        frm_Principal.ErrorProvider.Clear()

                        ' Example: after Novo both arrays have length 1. The first Localizar after
                        ' saving fills Vetor_Dados_Atual, skips the logging call and copies it
                        ' into Vetor_Dados_Anterior. After the next edit and save, the new
                        ' snapshot is passed together with that baseline under the record's
                        ' lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Assigning the array makes the snapshot just taken the baseline for the
                        ' next mode-4 pass.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If


            ' This runs after every branch, including the no-permission one, so for a saved record
            ' (numeric lbl_ID) it overrides the choices above. Novo ends up off, and Excluir
            ' follows only the parent note's status. This holds even in mode 4, which had just
            ' disabled Excluir.
            If IsNumeric(lbl_ID.Text) Then

                Me.btn_Novo.Enabled = False     'Novo

                'Se a nota não estiver finalizada ou faturada. Permitir que o usuário possa remover a UI
                If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then

                    Me.btn_Excluir.Enabled = False  'Excluir

                Else

                    Me.btn_Excluir.Enabled = True  'Excluir

                End If

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try

            ' An entry without a numeric note code first gets a save attempt. If ed_Nota is still
            ' not numeric afterwards, the report is abandoned.
            If Not IsNumeric(ed_Nota.Text) Then

                Call Gravar(0)

                If Not IsNumeric(ed_Nota.Text) Then Exit Sub

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then

                'Chama Rotina de Gravação
                If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter travels through the shared Ds_Formula_Relatorio and must be set
            ' before Centra_Relatorio is called. It selects rows of the SEL_ view by note code;
            ' for example, note 1520 gives a formula ending in "CD_NOTA} = 1520".
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO.CD_NOTA} = " & ed_Nota.Text

            Call Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", _
                                  "Relatório de Séries Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try

            'Se a nota estiver finalizada ou faturada. Não permitir que o usuário possa editar a UI
            If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then

                MsgBox("Atenção... Nota Fiscal Nr. " & ed_Documento.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            ' btn_Editar.Enabled serves as the state flag set by Controla_Botoes. When it is off
            ' (already editing, a new entry, or no permission) the request is ignored.
            If btn_Editar.Enabled Then

                Call Controla_Botoes(3) 'EDITAR/ALTERAR

                If txt_NrDocumentoDI.Enabled Then txt_NrDocumentoDI.Focus()

            Else

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try

            'Se estiver Alterando
            If IsNumeric(lbl_ID.Text) Then

                Variaveis.Codigo_Pesquisado = CLng(ed_Nota.Text)
                'Volta aos Dados Originais do Registro
                Call Localizar()

            Else

                Call Type_Cast(Me)
                'Volta a Situação de Novo Registro Anulado
                Call Controla_Botoes(1) 'NOVO/INCLUIR

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try

            'Se a nota estiver finalizada ou faturada. Não permitir que o usuário possa remover a UI
            If CDbl(frm_Outras_Notas.ed_Status.Text) = 2 Or CDbl(frm_Outras_Notas.ed_Status.Text) = 99 Then

                MsgBox("Atenção... Nota Fiscal Nr. " & ed_Documento.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL REMOVER A DI.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            If Not Me.btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Saved declarations are deleted after confirmation. Unsaved ones are only abandoned
            ' after a "Cancelar Cadastro?" prompt. Both paths end in Novo(2), which skips the save
            ' prompt, closes TbImportacao and returns to new-entry mode.
            If IsNumeric(Me.lbl_ID.Text) Then

                'Confirma a Exclusão
                If MsgBox("Confirma Exclusão da Declaração Número: " & txt_NrDocumentoDI.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                'Chama Procedimentos para Exclusão
                Call Loading_Inicia(False)

                ' Addition rows that reference the declaration through CD_DECLARACAO are removed
                ' first, and the declaration row itself is removed by CD_ID afterwards.
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", "(CD_DECLARACAO = " & Me.lbl_ID.Text & ")")
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO", "(CD_ID = " & Me.lbl_ID.Text & ")")

                Linha_Atual = Linha_Atual - 1

            Else

                'Confirma a Exclusão
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If
            'Após ser efetuada a Exclusão
            Call Novo(2)

            If txt_NrDocumentoDI.Enabled Then txt_NrDocumentoDI.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Dim Ds_Sql As String

        Try

            ' Saving proceeds only while Controla_Botoes has btn_Salvar enabled, that is, in new
            ' or edit mode with permission. Callers such as Novo, Relatorio, FormClosing and the
            ' combo's Enter key rely on this guard instead of checking for themselves.
            If Not Me.btn_Salvar.Enabled Then Exit Sub

            ' The queued Tab moves focus off the current box, so its LostFocus and Validating
            ' handlers can run and update the screen and the error provider.
            SendKeys.Send("{TAB}")

            ' Formatting first turns a blank AFRMM value into 0 and normalises it, so the CDbl
            ' conversion further down receives a number.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            'Campos Obrigatórios
            If Trim(txt_NrDocumentoDI.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumentoDI, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The required fields are flagged here too because their Validating handlers only run
            ' for boxes that received focus. The date box's handler does not flag an empty value
            ' at all.
            If Trim(txt_DtRegistroDI.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRegistroDI, "CNPJ do Importador é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            'Chama Rotina que varre todos os Campos para Ver se Algum esta Errado
            'True - ainda existem campos não validados... False - Pode salvar
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                ' Any error still on the provider, including one left by the adquirente lookup,
                ' stops the save before the recordset is touched.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbImportacao

                'Verifica se o RecordSet Esta FECHADO. Caso esteja ABRE!
                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    'Abre Tabela/Cursor
                    Ds_Sql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO WHERE (CD_NOTA = 0)"
                    ' The recordset is opened on the base table, not on the SEL_ view used by
                    ' Localizar. The CD_NOTA = 0 filter gives an updatable cursor over the table's
                    ' columns to append into.
                    .Open(Ds_Sql, , _
                          ADODB.CursorTypeEnum.adOpenDynamic, _
                          ADODB.LockTypeEnum.adLockPessimistic)
                    Ds_Sql = String.Empty

                End If

                ' No numeric ID means a new declaration: a row is appended and the creating user
                ' is stored once. For an existing declaration, the assignments below overwrite the
                ' row that Localizar left current in TbImportacao.
                If Not IsNumeric(lbl_ID.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_NOTA").Value = ed_Nota.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_DOCUMENTO_DI").Value = txt_NrDocumentoDI.Text
                .Fields("DT_REGISTRO_DI").Value = txt_DtRegistroDI.Text

                .Fields("DS_LOCAL_DESEMBARACO").Value = txt_Local_Desembaraco.Text
                .Fields("DS_UF_DESEMBARACO").Value = txt_UF_Desembaraco.Text

                ' This is written only when the text is a valid date. Otherwise NULL is stored,
                ' like the other optional fields.
                If IsDate(txt_DtDesembaraco.Text) Then .Fields("DT_DESEMBARACO").Value = txt_DtDesembaraco.Text Else .Fields("DT_DESEMBARACO").Value = DBNull.Value

                .Fields("CD_EXPORTADOR").Value = txt_CodExportador.Text

                'Tratamentos para os Daddos Complementares
                .Fields("NR_VIA_TRANSPORTE_INTERNACIONAL").Value = cmb_Via_Transporte_Internacional.SelectedIndex
                ' The AFRMM text is converted with CDbl under the current culture, and any comma
                ' in the resulting text becomes a dot. Example under a comma-decimal culture:
                ' "1.234,50" converts to 1234.5, whose text "1234,5" is written as "1234.5".
                .Fields("VL_ADICIONAL_FRETE_RENOVACAO_MARINHA").Value = Replace(CDbl(txt_Vl_AFRMM.Text), ",", ".")
                ' Both combo boxes are stored as SelectedIndex, and Localizar assigns the stored
                ' number back as SelectedIndex. The item order in each combo is therefore what the
                ' stored numbers mean.
                .Fields("NR_FORMA_IMPORTACAO").Value = cmb_Forma_Importacao.SelectedIndex

                ' Blank optional texts are stored as NULL rather than as empty strings. Localizar
                ' skips NULL columns, leaving those boxes untouched.
                If Trim(txt_NrDeclaracao.Text) <> "" Then
                    .Fields("NR_DRAW").Value = txt_NrDeclaracao.Text
                Else
                    .Fields("NR_DRAW").Value = DBNull.Value
                End If

                If Trim(txt_Adquirente_Encomendante.Text) <> "" Then
                    .Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value = txt_Adquirente_Encomendante.Text
                Else
                    .Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value = DBNull.Value
                End If

                ' The update time comes from Busca_DataHora_Servidor, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading by note code refreshes values that only the SEL_ view supplies, such as
            ' CD_ID, the logins and the dates. It also ends in Controla_Botoes(4), which takes the
            ' snapshot for change logging.
            Variaveis.Codigo_Pesquisado = CLng(ed_Nota.Text)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' On failure the error number is shown first. Pending field changes are then discarded
            ' so the recordset is not left mid-edit for the next Gravar, and the exception goes to
            ' Trata_Erros.
            MsgBox(Err.Number)

            TbImportacao.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub Localizar()
        Dim Ds_Sql As String

        Try

            ' Codigo_Pesquisado carries the note code to look up, and zero means nothing was
            ' requested. The method resets it to zero right after opening the query, so each
            ' request is used only once.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbImportacao

                ' The recordset is closed first because Gravar may have left it open on the base
                ' table. It is reopened on the SEL_ view, which also carries lookup columns such
                ' as the adquirente name, the CNPJ and the logins.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Ds_Sql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO WHERE (CD_NOTA = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                Variaveis.Codigo_Pesquisado = 0
                Ds_Sql = String.Empty

                ' RecordCount is dependable here because Load made the cursor client-side. With no
                ' row, the method leaves without filling fields or calling Controla_Botoes, so
                ' button states stay as they were.
                If .RecordCount <= 0 Then

                    Call Loading_Fim(False)
                    'Se NÃO EXISTIR Dados, encerra
                    Exit Sub

                End If

                ' lbl_ID receives the declaration's CD_ID. Gravar, Cancelar, Excluir,
                ' Controla_Botoes and the detail buttons test it with IsNumeric to tell a saved
                ' record from a new one.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                'Dados Gerais

                If Not IsDBNull(.Fields("NR_DOCUMENTO_DI").Value) Then txt_NrDocumentoDI.Text = .Fields("NR_DOCUMENTO_DI").Value
                If IsDate(.Fields("DT_REGISTRO_DI").Value) Then txt_DtRegistroDI.Text = .Fields("DT_REGISTRO_DI").Value

                If Not IsDBNull(.Fields("CD_EXPORTADOR").Value) Then txt_CodExportador.Text = .Fields("CD_EXPORTADOR").Value

                If Not IsDBNull(.Fields("DS_LOCAL_DESEMBARACO").Value) Then txt_Local_Desembaraco.Text = .Fields("DS_LOCAL_DESEMBARACO").Value
                If Not IsDBNull(.Fields("DS_UF_DESEMBARACO").Value) Then txt_UF_Desembaraco.Text = .Fields("DS_UF_DESEMBARACO").Value
                If IsDate(.Fields("DT_DESEMBARACO").Value) Then txt_DtDesembaraco.Text = .Fields("DT_DESEMBARACO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                'Tratamentos para os Daddos Complementares
                cmb_Via_Transporte_Internacional.SelectedIndex = .Fields("NR_VIA_TRANSPORTE_INTERNACIONAL").Value
                txt_Vl_AFRMM.Text = .Fields("VL_ADICIONAL_FRETE_RENOVACAO_MARINHA").Value
                cmb_Forma_Importacao.SelectedIndex = .Fields("NR_FORMA_IMPORTACAO").Value

                If Not IsDBNull(.Fields("NR_DRAW").Value) Then
                    txt_NrDeclaracao.Text = .Fields("NR_DRAW").Value
                End If

                If Not IsDBNull(.Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value) Then
                    txt_Adquirente_Encomendante.Text = .Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value
                    ' The label uses the same format as the adquirente Validating lookup: the
                    ' name, two spaces, "CNPJ:" and the number.
                    lbl_Adquirente_Encomendante.Text = .Fields("DS_ADQUIRENTE_ENCOMENDANTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'Atualiza os Relacionamentos
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                Call Formata_Campos()

            End With

            ' Controla_Botoes(4) runs last, after every field is filled, so its snapshot reflects
            ' the stored record.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request. It needs btn_Novo enabled and, while new or edit mode
            ' is active (Editar disabled), offers to save first. Excluir passes 2, which skips
            ' both checks.
            If Comando = 0 Then

                If Not Me.btn_Novo.Enabled Then Exit Sub

                If Not Me.btn_Editar.Enabled Then

                    'Chama Rotina de Gravação
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

                End If

            End If

            ' After a deletion the cursor is closed, so the next Gravar starts from a freshly
            ' opened one on the base table.
            If Comando = 2 Then If TbImportacao.State = ADODB.ObjectStateEnum.adStateOpen Then TbImportacao.Close()

            Call Type_Cast(Me)
            ' Controla_Botoes(1) runs after Type_Cast. It enables or locks fields according to
            ' X_INCLUIR and resets the snapshots.
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Header values are copied from the default instance of frm_Outras_Notas, so they are
            ' whatever that form currently shows. ed_Nota, taken from its lbl_Cod, is the key used
            ' by Load, Gravar, Localizar and the report.
            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Tela"

    Private Sub frm_Outras_Notas_Declaracao_Importacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Each recordset is closed only when open, because ADO raises an error when Close is
            ' called on a closed recordset.
            If TbImportacao.State = ADODB.ObjectStateEnum.adStateOpen Then TbImportacao.Close()
            TbImportacao = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            'Libera Formulário da Memoria
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Declaracao_Importacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            'Verifica Permissões de Acesso
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not (btn_Editar.Enabled) Then

                    'Encerra o Evento
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        ' Cancel keeps the form open and leaves at once.
                        Case MsgBoxResult.Cancel

                            e.Cancel = True : Exit Sub

                        ' Yes saves through Gravar, whose own guards may still refuse. Afterwards
                        ' e.Cancel is overwritten by the provider check, so a remaining validation
                        ' error keeps the form open.
                        Case MsgBoxResult.Yes

                            'Chama Rotina de Gravação
                            Call Gravar(0)

                        ' No clears every error on the shared provider before the final check, and
                        ' disposes the form directly when the MDI parent is the one closing.
                        Case MsgBoxResult.No

                            'Limpa Provider Error
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select

                End If

                'True - ainda existem campos não validados... False - Pode Fechar
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Declaracao_Importacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Each action key is honoured only without Shift. The toolbar buttons reach these
            ' branches by sending the same keys, so mouse and keyboard share one path.
            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False

                Call Novo(0)

                If txt_NrDocumentoDI.Enabled Then txt_NrDocumentoDI.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then

                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then

                e.Handled = False

                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then

                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then

                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then

                e.Handled = False

                If txt_NrDocumentoDI.Enabled Then txt_NrDocumentoDI.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False
                'Mostra Tabelas Utilizadas nesta Tela
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO", "SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False

                ' Close passes through FormClosing, which may prompt to save or keep the form
                ' open.
                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Declaracao_Importacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Declaracao_Importacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The order matters. Permissions load before anything that calls Controla_Botoes, and
            ' the recordset gets its connection and client-side cursor before Localizar or Gravar
            ' open it.
            Call Get_Permissao_Usuario(TbPermissoes, Me) 'Permissões do Usuário

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens() 'Carrega Imagens em Tempo de Execução
            Call Carrega_Configuracoes_Formulario(Me) 'Configura Formulário de acordo com opções do usuário

            Call Cria_TxtFoco(Me)
            'Cria Recordset
            TbImportacao.ActiveConnection = ConexaoBd.CnBanco
            TbImportacao.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The header must be copied before ed_Nota is tested, because the note code comes from
            ' it.
            Call Carrega_Dados_Cabecalho()

            If Not IsNumeric(Me.ed_Nota.Text) Then

                Call Novo(0)

            Else

                Variaveis.Codigo_Pesquisado = CLng(Me.ed_Nota.Text)

                ' lbl_ID is set to the note code so the screen counts as a saved record. Localizar
                ' replaces it with CD_ID when a declaration row exists.
                Me.lbl_ID.Text = Variaveis.Codigo_Pesquisado
                Call Localizar()

                ' These two settings come after Localizar and override the states that
                ' Controla_Botoes chose there.
                Me.btn_Excluir.Enabled = True
                Me.btn_Novo.Enabled = False

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Declaracao_Importacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            ' A lookup happens here only when frm_Nome is "CHAMOU_CADASTRO" and a code is still
            ' pending. When Load went through Localizar, it already reset Codigo_Pesquisado to
            ' zero. In every other case the window is maximised.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Else
                    Me.WindowState = FormWindowState.Maximized

            End Select


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_NrDocumentoDI"

    'txt_NrDocumentoDI
    Private Sub txt_NrDocumentoDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumentoDI.GotFocus
        Try

            Call ComFocus(Me, txt_NrDocumentoDI, "Número do Documento de Importação.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumentoDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumentoDI.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrDocumentoDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumentoDI.LostFocus
        Try

            Call SemFocus(Me, txt_NrDocumentoDI, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumentoDI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumentoDI.Validating
        Try

            'Se o Campo não estiver Alterado
            If txt_NrDocumentoDI.Text = Variaveis.txt_DescCampo Then Exit Sub
            'Checa Campos Obrigatórios

            If Trim(txt_NrDocumentoDI.Text) = "" Then

                ' The required check runs only when the text differs from Variaveis.txt_DescCampo.
                ' The empty message in the else branch is how the flag is withdrawn once the box
                ' has text.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumentoDI, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumentoDI, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_DtRegistroDI"

    'txt_DtRegistroDI
    Private Sub txt_DtRegistroDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRegistroDI.GotFocus
        Try

            Call ComFocus(Me, txt_DtRegistroDI, "Data de Registro do Documento de Importação.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRegistroDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRegistroDI.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_DtRegistroDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRegistroDI.LostFocus
        Try

            Call SemFocus(Me, txt_DtRegistroDI, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRegistroDI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRegistroDI.Validating
        Try

            ' An empty registration date passes here and is caught as required only by Gravar. A
            ' non-empty value that Format_Data rejects cancels validation, which keeps focus in
            ' the box.
            If Trim(txt_DtRegistroDI.Text) <> "" Then

                If Not Format_Data(txt_DtRegistroDI, txt_DtRegistroDI.Text) Then e.Cancel = True

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_CodExportador"

    'txt_CodExportador
    Private Sub txt_CodExportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodExportador.GotFocus

        Call ComFocus(Me, txt_CodExportador, "Código do Exportador.", 0)

    End Sub

    Private Sub txt_CodExportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodExportador.KeyPress

        ' Letras with False filters each typed character; the document number, registration date,
        ' place and UF boxes use the same call.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_CodExportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodExportador.LostFocus

        Call SemFocus(Me, txt_CodExportador, 1)

    End Sub

#End Region

#Region "Botões"

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            ' Braces make SendKeys treat the looked-up description as a named key, so the click
            ' arrives in the form's KeyDown exactly like the shortcut.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' frm_Chamou is set to this form's name before the search key is sent.
            Variaveis.frm_Chamou = Me.Name

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Local_Desembaraco"

    Private Sub txt_Local_Desembaraco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Local_Desembaraco.GotFocus

        Call ComFocus(Me, txt_Local_Desembaraco, "Local do Desembaraço.", 0)

    End Sub

    Private Sub txt_Local_Desembaraco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Local_Desembaraco.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Local_Desembaraco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Local_Desembaraco.LostFocus

        Call SemFocus(Me, txt_Local_Desembaraco, 1)

    End Sub

#End Region

#Region "txt_UF_Desembaraco"

    Private Sub txt_UF_Desembaraco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF_Desembaraco.GotFocus

        Call ComFocus(Me, txt_UF_Desembaraco, "UF do Desembaraço.", 0)

    End Sub

    Private Sub txt_UF_Desembaraco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UF_Desembaraco.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_UF_Desembaraco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UF_Desembaraco.LostFocus

        Call SemFocus(Me, txt_UF_Desembaraco, 1)

    End Sub

#End Region

#Region "txt_DtDesembaraco"
    Private Sub txt_DtDesembaraco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtDesembaraco.GotFocus
        Call ComFocus(Me, txt_DtDesembaraco, "Data do Desembaraço.", 0)
    End Sub

    Private Sub txt_DtDesembaraco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtDesembaraco.LostFocus
        Call SemFocus(Me, txt_DtDesembaraco, 1)
    End Sub

    Private Sub txt_DtDesembaraco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtDesembaraco.KeyPress
        ' The filter works on the character code, and its result, converted back with
        ' Convert.ToChar, replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtDesembaraco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtDesembaraco.Validating
        Try

            If Trim(txt_DtDesembaraco.Text) <> "" Then

                ' Unlike the registration date, this date is optional: Gravar stores NULL whenever
                ' the text is not a valid date.
                If Not Format_Data(txt_DtDesembaraco, txt_DtDesembaraco.Text) Then e.Cancel = True

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Dados_Importacao_Adicao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Dados_Importacao_Adicao.Click
        Try

            ' The additions form opens only once lbl_ID holds a saved declaration's ID.
            If Not IsNumeric(Me.lbl_ID.Text) Then Exit Sub

            'Declaração de Importação - Numero de Adições
            Call Centra_Detalhamento(frm_Outras_Notas_Declaracao_Importacao_Adicao, 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Histórico de Alterações"

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' History opens only for a saved record. frm_Nome is set to this form's bare name before
        ' the log search opens.
        If IsNumeric(Me.lbl_ID.Text) Then

            'Chama o Historico de Alterações
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

#End Region

#Region "txt_Vl_AFRMM"
    Private Sub txt_Vl_AFRMM_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_AFRMM.GotFocus
        Call ComFocus(Me, txt_Vl_AFRMM, "Valor da Cotação do Dia.", 0)
    End Sub
    Private Sub txt_Vl_AFRMM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vl_AFRMM.KeyPress
        ' NumerosD also receives the focused control's text, which during this KeyPress is
        ' txt_Vl_AFRMM's current content.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Vl_AFRMM_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vl_AFRMM.LostFocus
        SemFocus(Me, txt_Vl_AFRMM, 1)
        ' Reformatting on leaving the box keeps the displayed value in the same shape that Gravar
        ' will convert.
        Call Formata_Campos()
    End Sub
    Private Sub cmb_Forma_Importacao_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_Forma_Importacao.KeyDown
        ' Enter on this combo offers to save, acting as a submit key. Gravar still applies its own
        ' guards.
        If e.KeyCode = Keys.Return Then
            If MsgBox("Confirma Gravar Informações de Importação?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub
    Private Sub txt_Vl_AFRMM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_AFRMM.Validating
        Try
            If txt_Vl_AFRMM.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The value is reformatted only when the text differs from Variaveis.txt_DescCampo.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Blank becomes 0 so CDbl does not fail on empty text. The value is then shown with
            ' digit grouping and two decimals, e.g. 1234.5 shows as 1,234.50, or 1.234,50 under a
            ' comma-decimal culture. Non-numeric text makes CDbl throw, and the error is reported
            ' through Trata_Erros.
            If Trim(Me.txt_Vl_AFRMM.Text) = "" Then Me.txt_Vl_AFRMM.Text = 0
            Me.txt_Vl_AFRMM.Text = Format(CDbl(txt_Vl_AFRMM.Text), "#,####0.00")

            st_Status.Text = "Pronto."


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Adquirente_Encomendante"

    Private Sub txt_Adquirente_Encomendante_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Adquirente_Encomendante.GotFocus

        Call ComFocus(Me, txt_Adquirente_Encomendante, "Código do Adquirente/Encomendante.", 1)

    End Sub

    Private Sub txt_Adquirente_Encomendante_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Adquirente_Encomendante.LostFocus

        Call SemFocus(Me, txt_Adquirente_Encomendante, 1)

    End Sub

    Private Sub txt_Adquirente_Encomendante_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Adquirente_Encomendante.KeyDown
        Try

            ' The search key in this box opens the entity search, the same as clicking its button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Adquirente_Encomendante_Click(sender, e)

            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Adquirente_Encomendante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Adquirente_Encomendante.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Adquirente_Encomendante_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Adquirente_Encomendante.Validating
        Try

            'Se o Campo não estiver Alterado
            If txt_Adquirente_Encomendante.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Blank text skips the lookup, and Gravar then stores
            ' NULL for the adquirente.
            If IsNumeric(txt_Adquirente_Encomendante.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Tb_Adquirente_Encomendante As New ADODB.Recordset
                Dim Ds_Sql As String

                With Tb_Adquirente_Encomendante

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Passing the text through CLng puts a plain whole number into the query. Text
                    ' too large for Long throws and is handled by the Catch.
                    Ds_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_CIDADE, DS_UF FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = " & CStr(CLng(txt_Adquirente_Encomendante.Text)) & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Adquirente_Encomendante, Ds_Sql)

                    Ds_Sql = String.Empty

                    ' An unknown code is flagged on the provider and validation is cancelled,
                    ' keeping focus in the box and blocking Gravar.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Adquirente_Encomendante, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' The box is rewritten with the stored code. For example, typing "007"
                        ' looks up 7 and leaves "7" in the box, with the label showing name and
                        ' CNPJ.
                        txt_Adquirente_Encomendante.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Adquirente_Encomendante.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Adquirente_Encomendante, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The lookup recordset is local to this handler and is closed and released on
                    ' the normal path.
                    .Close()

                End With

                Tb_Adquirente_Encomendante = Nothing

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adquirente_Encomendante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Adquirente_Encomendante.Click
        Try

            ' frm_Nome gets this form's name plus "_Entidade" before frm_PesqEntidades opens. The
            ' history search uses the bare name instead.
            Variaveis.frm_Nome = Me.Name & "_Entidade"

            'Rotina de Validação e Pesquisa de Clientes
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_NrDeclaracao"

    Private Sub txt_NrDeclaracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.GotFocus

        Call ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)

    End Sub

    Private Sub txt_NrDeclaracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.LostFocus

        Call SemFocus(Me, txt_NrDeclaracao, 1)

    End Sub

    Private Sub txt_NrDeclaracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress

        ' This box uses the same character-code filter as the date and adquirente boxes. Gravar
        ' stores a blank value as NULL.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

End Class
