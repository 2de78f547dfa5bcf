' Maintains the producer invoice (NFP) reference attached to one note of frm_Outras_Notas, stored
' in TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO and keyed by CD_NOTA. On Load the form reads the
' user's permissions and a billing setting, then enters new-record mode. On Shown it copies header
' data from frm_Outras_Notas and calls Localizar, which loads the existing row into
' TbSolicitacaoItens or falls back to a new record prefilled by Get_NFP. Most toolbar buttons only
' send shortcut keys, and KeyDown routes those keys to Gravar, Alterar, Excluir, Cancelar or
' Relatorio. Gravar writes through the recordset Localizar opened, can prepend the NFP data to the
' parent note's DS_OBS, and then reloads with Localizar. Controla_Botoes keeps the button states
' and the before/after screen snapshots for the change log, and a disabled btn_Editar is read
' throughout as "an insert or edit is in progress".
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_Outras_Notas_NF_Produtor_Rerenciado

    ''' <summary>
    ''' Holds the note's reference row. Localizar opens it filtered by CD_NOTA, and Gravar either
    ''' edits that current row in place or adds a new one when lbl_ID is not numeric. Novo(2) and
    ''' FormClosed close it, and Gravar reopens it with a CD_NOTA = 0 filter when it finds it
    ''' closed.
    ''' </summary>
    Dim TbSolicitacaoItens As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Within this form it is only given a connection in Load and closed in FormClosed.
    ''' </summary>
    Dim TbSolicitacao_Total As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario in Load. Its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags drive Controla_Botoes, Relatorio and FormClosing,
    ''' so it must be filled before any of them runs.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass

    ''' <summary>
    ''' Read from the billing configuration in Load. When True, Gravar also writes the NFP number,
    ''' date and series into the parent note's DS_OBS. It stays False when the configuration returns
    ''' no table or no row.
    ''' </summary>
    Private X_Informar_Dados_NF_Produtor_Rural_Obs_Outras_NF As Boolean = False

    ''' <summary>
    ''' Screen snapshots that Controla_Botoes(4) compares for the change log. A one-element array
    ''' means there is no baseline yet, and Controla_Botoes(1) puts both arrays back into that
    ''' state.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Parses ed_Nota, which Carrega_Dados_Cabecalho copies from the parent note's code. An empty
    ''' or non-numeric value throws, and the caller's Catch block reports it through Trata_Erros.
    ''' </summary>
    Private Function Codigo_Nota() As Long
        Return Long.Parse(ed_Nota.Text)
    End Function

    ''' <summary>
    ''' Looks up this form's permission row for the current user into TbPermissoes. It appends a
    ''' read-only suffix to the caption when the row grants none of insert, delete or alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim ssql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
            "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
            "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, ssql)
            ssql = vbNullString
            ' The suffix needs all three flags False, so any single granted permission keeps the
            ' normal caption.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes the toolbar icons from the shared frm_Principal.img_Menus list by fixed index. The
    ''' list must therefore hold at least 97 images, because the history button uses index 96.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field editability and toolbar buttons for a mode. Novo and Cancelar pass 1, Alterar
    ''' passes 3, and Localizar passes 4 after a load. A user who lacks all three permissions gets
    ''' the locked layout whatever mode is passed.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                ' With no permissions every editing button is disabled. As a result Gravar,
                ' Alterar, Excluir and Novo(0) all exit early on their own button checks.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        'INCLUSAO
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Starting a new record drops both snapshots. The next Controla_Botoes(4)
                        ' then only sets a baseline and logs nothing.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        ' A disabled btn_Editar is the "editing" marker. Relatorio, Novo and
                        ' FormClosing offer to save while it is False.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()
                        ' Carrega_Dados_Cabecalho refills the parent-note header. While lbl_ID is
                        ' not numeric it also prefills the date and number through Get_NFP.
                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        'EDICAO
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        'CANCELAR
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The current screen is captured and compared with the previous capture.
                        ' Example: after a record opens, Anterior still holds its single reset
                        ' slot, so nothing is written and the capture becomes the baseline. After
                        ' an edit, Gravar ends in Localizar, this step runs again with a full
                        ' Anterior, and Grava_Vetor_Dados_Tela records the differences under
                        ' lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The capture becomes the baseline that the next save is compared against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the export report for this note. An unsaved record is saved first, and printing stops
    ''' if that save produces no ID. A saved record being edited by a user with X_ALTERAR gets an
    ''' optional save prompt.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                ' Gravar exits without saving when btn_Salvar is disabled or validation fails.
                ' That leaves lbl_ID non-numeric, so the report ends here.
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes!X_ALTERAR = True And btn_Editar.Enabled = False Then
                    Dim rt As Byte = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
                    If rt = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Configurando Impressão
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'codigo do relatório exportação 
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO.CD_NOTA} = " & Codigo_Nota()

            ' The selection formula set above comes from Codigo_Nota, so the report covers only
            ' this note's rows.
            Call Centra_Relatorio("rel_Notas_Emitidas_Exportacao.lay", "DADOS DA EXPORTAÇÃO.", "Relatório de Exportação", Nothing, "", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode unless the parent note forbids changes. The checks read frm_Outras_Notas
    ''' directly, so that form must be open. A status of 2 or 99, or an NF-e status whose first
    ''' three characters are 101, 301 or 302, blocks editing with a message.
    ''' </summary>
    Private Sub Alterar()
        Try

            ' ed_Status.Text is compared with numbers, so Visual Basic converts the text
            ' numerically. An empty or non-numeric status throws, and Trata_Erros reports it.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & frm_Outras_Notas.ed_Documento.Text & " FINALIZADA OU FATURADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Se a nota estiver CANCELADA não permite ALTERAÇÕES.
            If Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "101" Then
                MsgBox("Atenção... NF-e Nr. " & frm_Outras_Notas.ed_Documento.Text & " CANCELADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Se a nota estiver DENEGADA não permite ALTERAÇÕES.
            If Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "301" Or Mid(frm_Outras_Notas.ed_Status_NFE.Text, 1, 3) = "302" Then
                MsgBox("Atenção... NF-e Nr. " & frm_Outras_Notas.ed_Documento.Text & " DENEGADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A disabled btn_Editar means the user lacks X_ALTERAR or an insert or edit is already
            ' in progress. Either way there is nothing to switch.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. When ed_Nota holds a note code, Localizar reloads the record from
    ''' the database. Otherwise the form is cleared and put back into new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(ed_Nota.Text) Then
                Codigo_Pesquisado = ed_Nota.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the NFP reference for this note, or abandons an unsaved insert. Both confirmation
    ''' prompts default to No.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            Dim rt As Byte

            If IsNumeric(ed_Nota.Text) Then
                Dim Msg As String = "Confirma Exclusão da NFP Referência : " & txt_NrDocumento.Text & "?"
                rt = MsgBox(Msg, vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title)
                If rt = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                ' The delete condition is CD_NOTA, so every reference row of this note is removed,
                ' not only the row shown in lbl_ID.
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO", "(CD_NOTA = " & Codigo_Nota() & ")")
            Else
                rt = MsgBox("Cancelar Cadastro?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title)
                If rt = vbNo Then Exit Sub
            End If

            ' Novo(2) closes TbSolicitacaoItens so the deleted row is not reused. The next Gravar
            ' reopens the recordset before writing.
            Call Novo(2)
            If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the four required fields and writes the row through TbSolicitacaoItens. It can
    ''' then copy the NFP data into the parent note's observation, and finally reloads with
    ''' Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            'REALIZANDO ESTE PROCEDIMENTO PARA FORÇAR A VALIDAÇÃO DO ÚLTIMO CAMPO DA TELA
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A failed check only marks the control on the shared ErrorProvider. Marks left
            ' earlier by the Validating handlers also count in the check below.
            If Not IsNumeric(txt_Sintegra.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_NrDocumento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Número da NFP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão da NFP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Serie.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Série da NFP é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim ssql As String
            With TbSolicitacaoItens
                ' State 0 means closed, as after Novo(2) or when no record was ever loaded. The
                ' CD_NOTA = 0 filter provides an updatable recordset for AddNew.
                If .State = 0 Then
                    'Caso o recordset esteja fechado, abre o mesmo.
                    ssql = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO WHERE (CD_NOTA = 0)"
                    .Open(ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    ssql = vbNullString
                End If

                ' A numeric lbl_ID means Localizar loaded an existing row, and the fields below
                ' overwrite that current row instead of adding one. CD_USUARIO is set only on
                ' insert, while CD_USUARIOAT and DT_ATUALIZACAO are set on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    'Em caso de INCLUSAO
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' CD_NOTA is written on every save from ed_Nota, which the header copies from the
                ' parent note.
                .Fields("CD_NOTA").Value = ed_Nota.Text
                .Fields("NR_DOCUMENTO").Value = txt_NrDocumento.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_SINTEGRA").Value = txt_Sintegra.Text
                .Fields("DS_SERIE").Value = txt_Serie.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()


            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, lbl_ID receives the identity just generated. Both branches set
            ' Codigo_Pesquisado so that the closing Localizar reloads this same note.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO")
                Codigo_Pesquisado = ed_Nota.Text
            Else
                Codigo_Pesquisado = ed_Nota.Text
            End If

            st_Status.Text = "Pronto."

            ' The NFP text and the parent note's DS_OBS are compared after RemoverAcentos has been
            ' applied to both. A message stored earlier with or without accents is therefore not
            ' added twice. Example: number 123 and series 1 build the lines "Número da NFP: 123",
            ' the emission date line and "Série NFP: 1". If DS_OBS already contains that text, no
            ' UPDATE runs.
            If X_Informar_Dados_NF_Produtor_Rural_Obs_Outras_NF Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Número, Data e Série NFP."
                Application.DoEvents()

                Dim Msg As String

                Msg = "Número da NFP: " & txt_NrDocumento.Text & vbNewLine &
                "Data Emissão NFP: " & txt_DtEmissao.Text & vbNewLine &
                "Série NFP: " & txt_Serie.Text

                Dim MsgFinal As String = UtilitarioTexto.RemoverAcentos(Msg, "-")

                Dim CdNota As Long = Codigo_Nota()

                Dim DsObs As String = UtilitarioTexto.RemoverAcentos(_repositorioBase.BuscarPorQuery(Of String)("SELECT DS_OBS FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = " & CdNota), "-")

                'Antes de Inserir na Observação Verifica se já não constar a Mensagem.
                If Not DsObs.Contains(MsgFinal) Then
                    ' Prepends the message and a line break to DS_OBS, or sets DS_OBS outright
                    ' when it is NULL. Single quotes are doubled so the text stays one SQL
                    ' literal, and the stored text keeps its accents.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS 
                                    SET DS_OBS =
                                        CASE 
                                            WHEN DS_OBS IS NULL
                                            THEN '" & Replace(Msg, "'", "''") & "' 
                                            ELSE '" & Replace(Msg, "'", "''") & vbNewLine & "' + DS_OBS
                                        END
                                    WHERE CD_NOTA = " & CdNota)

                    ' GravarMD5 runs for the same CD_NOTA right after DS_OBS changes, and only
                    ' when the observation was actually changed.
                    Procedures.GravarMD5($"CD_NOTA = {CdNota}", "TBL_NOTAS_EMITIDAS", "")
                End If
            End If

            ' Reloading puts the form back in view mode through Controla_Botoes(4), which also
            ' writes the change log for this save.
            Call Localizar()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' On failure, a pending AddNew or field edit is discarded. This keeps the open
            ' recordset from being left mid-update for the next save.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the reference row for the note in Codigo_Pesquisado, which Shown, Cancelar and Gravar
    ''' set before calling. A value of zero means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The form is cleared first. Any field whose column is NULL or fails the guards below
            ' therefore stays empty.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim ssql As String
            With TbSolicitacaoItens
                ' Closing first lets the recordset be reopened with the new filter. The reopened
                ' recordset stays open so Gravar can update it.
                If .State = 1 Then .Close()

                ssql = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO WHERE (CD_NOTA = " & Codigo_Pesquisado & ")"
                .Open(ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Resetting to 0 means a later Localizar without a newly set code does nothing.
                Codigo_Pesquisado = 0
                ssql = vbNullString

                ' There is no row yet for this note, so the form switches to new-record mode and
                ' is prefilled from the parent note and Get_NFP.
                If .RecordCount <= 0 Then
                    Call Novo(0)
                    Call Loading_Fim(False)
                    Call Carrega_Dados_Cabecalho()
                    Exit Sub
                End If


                ' Each assignment is guarded by IsNumeric, IsDate or IsDBNull, so a NULL column
                ' leaves the control cleared rather than throwing.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                    txt_NrDocumento.Text = .Fields("NR_DOCUMENTO").Value
                End If

                If IsNumeric(.Fields("CD_SINTEGRA").Value) Then
                    txt_Sintegra.Text = .Fields("CD_SINTEGRA").Value
                End If

                If Not IsDBNull(.Fields("DS_SERIE").Value) Then
                    txt_Serie.Text = .Fields("DS_SERIE").Value
                End If

                If IsDate(.Fields("DT_EMISSAO").Value) Then
                    txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_SINTEGRA").Value) Then
                    lbl_Sintegra.Text = .Fields("DS_SINTEGRA").Value
                End If

            End With

            ' Header fields always come from frm_Outras_Notas, not from the loaded row.
            Call Carrega_Dados_Cabecalho()

            ' Mode 4 locks the fields and records the change-log snapshot for the values just
            ' loaded.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Resets the form to a blank new record. Comando 0 comes from Load, Localizar or the user; it
    ''' is refused while btn_Novo is disabled and offers a save while editing. Comando 2 comes from
    ''' Excluir and closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    Dim rt As Byte
                    rt = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
                    ' The reset continues whether the save succeeds, fails validation or is
                    ' declined.
                    If rt = vbYes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the parent note's code, entity, emission date and user from frm_Outras_Notas into the
    ''' header.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            lbl_Entidade.Text = frm_Outras_Notas.lbl_Entidade.Text

            If IsDate(frm_Outras_Notas.txt_DtEmissao.Text) Then
                ' A parent date text that CDate accepts is shown as day/month/four-digit year.
                ' Otherwise the server date from Busca_DataHora_Servidor(1) is shown.
                ed_DtEmissao.Text = Format(CDate(frm_Outras_Notas.txt_DtEmissao.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If


            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text

            If Not IsNumeric(lbl_ID.Text) Then
                'CASO FOR INCLUSÃO NÃO TEM ID AINDA
                Call Get_NFP()
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prefills txt_DtEmissao with DT_ENTRADA and txt_NrDocumento with NR_NFP from
    ''' SEL_NOTAS_EMITIDAS_CEREAIS for the current note. Only the current first row is read, and an
    ''' empty result leaves both fields as they were. Series and Sintegra are not touched.
    ''' </summary>
    Private Sub Get_NFP()
        Try

            st_Status.Text = "Aguarde... Buscando dados NFP Módulo Agrícola."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo Sintegra."
            Application.DoEvents()

            Dim Tb1 As New ADODB.Recordset
            Dim ssql As String = ""

            With Tb1
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ssql = "SELECT DT_ENTRADA, NR_NFP FROM DBO.SEL_NOTAS_EMITIDAS_CEREAIS WHERE CD_NOTA = " & Codigo_Nota()
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb1, ssql)
            ssql = vbNullString

            If Tb1.RecordCount > 0 Then

                If IsDate(Tb1.Fields("DT_ENTRADA").Value) Then
                    txt_DtEmissao.Text = Tb1.Fields("DT_ENTRADA").Value
                End If

                If Not IsDBNull(Tb1.Fields("NR_NFP").Value) Then
                    txt_NrDocumento.Text = Tb1.Fields("NR_NFP").Value
                End If

            End If
            Tb1.Close()
            Tb1 = Nothing


            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Only updates the status bar. Gravar and Novo call it before using the field values.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes whichever of the three recordsets are open and releases them, then Libera_Form runs.
    ''' </summary>
    Private Sub frm_Outras_Notas_NF_Produtor_Rerenciado_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing
            If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Central shortcut dispatcher. The toolbar buttons send these keys through SendKeys, so mouse
    ''' clicks and keyboard shortcuts run the same methods. Shift with any of these keys is ignored,
    ''' and e.Handled stays False so the key is not marked as handled.
    ''' </summary>
    Private Sub frm_Outras_Notas_NF_Produtor_Rerenciado_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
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
                ' Focus moves to the date field before the reload or reset.
                If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO", "SEL_NOTAS_EMITIDAS_NF_PRODUTOR_REFERENCIADO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_NF_Produtor_Rerenciado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When the form is opened with frm_Nome "CHAMOU_CADASTRO" and a code already chosen, that
    ''' record is loaded and the window state is left alone.
    ''' </summary>
    Private Sub frm_Outras_Notas_NF_Produtor_Rerenciado_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If
            Call Carrega_Dados_Cabecalho()
            ' Otherwise the parent note's code becomes the search key. Example: parent code 57
            ' gives Codigo_Pesquisado 57, and Localizar looks up CD_NOTA = 57, opening either the
            ' existing reference or a new one.
            Codigo_Pesquisado = ed_Nota.Text
            Call Localizar()
            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Data access that Gravar uses to read the parent note's DS_OBS. Load sets it from
    ''' RepositorioBaseEmpresarial.ObterInstancia.
    ''' </summary>
    Private _repositorioBase As IRepositorioBase

    ''' <summary>
    ''' Order matters here. TbPermissoes must be filled before Novo(0) reaches Controla_Botoes, and
    ''' both recordsets need their connection before Localizar or Gravar opens them.
    ''' </summary>
    Private Sub frm_Outras_Notas_NF_Produtor_Rerenciado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'FAZER AS NOSSAS ROTINAS DE INICIALIZAÇÃO DO FORM - CODE
            With TbSolicitacaoItens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim TbConfig As New DataSet

            TbConfig = Get_Configuracoes_Faturamento()

            ' The flag stays False when the configuration returns no table or no row. Only the
            ' first row is read.
            If TbConfig.Tables.Count > 0 Then
                If TbConfig.Tables(0).Rows.Count > 0 Then
                    X_Informar_Dados_NF_Produtor_Rural_Obs_Outras_NF = TbConfig.Tables(0).Rows(0).Item("INFORMAR_DADOS_NF_PRODUTOR_RURAL_OBS_OUTRAS_NF").ToString
                End If
            End If

            _repositorioBase = RepositorioBaseEmpresarial.ObterInstancia

            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts to save when the user has X_ALTERAR and an insert or edit is in progress (btn_Editar
    ''' disabled). Cancel keeps the form open and Yes saves. No clears the shared error marks and
    ''' disposes the form when the MDI parent is closing.
    ''' </summary>
    Private Sub frm_Outras_Notas_NF_Produtor_Rerenciado_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    Dim canal As Byte = MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    Select Case canal
                        Case Is = vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = vbYes
                            Call Gravar(0)
                        Case Is = vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If

                ' Closing is refused while any error mark remains, for example when the Yes save
                ' failed validation. Users without X_ALTERAR skip every check in this handler.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            ' Busca_Descricao_Tecla gives the key name, which is wrapped in braces for SendKeys so
            ' that KeyDown routes it to Alterar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            ' Routed by KeyDown to Excluir, which applies its own btn_Excluir check.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Routed by KeyDown to Relatorio.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            ' Routed by KeyDown to Gravar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' Routed by KeyDown to Cancelar, after focus moves to the date field.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Routed by KeyDown to Informacao_Tabelas for the table and its view.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Routed by KeyDown to Me.Close, which runs the FormClosing save prompt.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a saved record (numeric lbl_ID) opens the history. frm_Nome is set to this form's
        ' name before the log search opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        ' Each input field pairs ComFocus on GotFocus with SemFocus on LostFocus and passes its
        ' own hint text.
        Call ComFocus(Me, txt_DtEmissao, "Data da Emissão da NFP.", 0)
    End Sub

    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub

    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Each typed character is replaced by the code Numeros returns for it. The number, series
        ' and Sintegra fields use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' Text equal to txt_DescCampo skips validation. A non-empty date that Format_Data
            ' rejects keeps focus in the field. An empty date is only marked, so the user can move
            ' on and Gravar blocks the save.
            If txt_DtEmissao.Text <> txt_DescCampo Then
                If Trim(txt_DtEmissao.Text) <> "" Then
                    If Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then e.Cancel = True : Exit Sub
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão da NFP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.GotFocus
        Call ComFocus(Me, txt_NrDocumento, "Número da NFP.", 0)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.LostFocus
        Call SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty number is marked and any other text clears the mark. These handlers are where marks
    ''' are removed, since Gravar only adds them.
    ''' </summary>
    Private Sub txt_NrDocumento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento.Validating

        Try
            If txt_NrDocumento.Text <> txt_DescCampo Then
                If Trim(txt_NrDocumento.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "Número da NFP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Serie.GotFocus
        Call ComFocus(Me, txt_Serie, "Série do Documento Fiscal.", 0)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Serie.LostFocus
        Call SemFocus(Me, txt_Serie, 1)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie.KeyDown
        ' Pressing Enter in the series field asks to save. The prompt defaults to No.
        If e.KeyCode = Keys.Enter Then
            Dim rt As Byte
            rt = MsgBox("Confirma Nota Fiscal do Produtor?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
            If rt = vbYes Then
                Call Gravar(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same rule as the number: blank or space-only text marks the field, and anything else clears
    ''' the mark.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            If txt_Serie.Text <> txt_DescCampo Then
                If Trim(txt_Serie.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "A Série da Nota Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Sintegra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Sintegra.GotFocus
        Call ComFocus(Me, txt_Sintegra, "Código do Sintegra.", 1)
    End Sub

    Private Sub txt_Sintegra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Sintegra.LostFocus
        Call SemFocus(Me, txt_Sintegra, 1)
    End Sub

    Private Sub txt_Sintegra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Sintegra.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the Sintegra search, the same as clicking the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Sintegra_Click(sender, e)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Sintegra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Sintegra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Sintegra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Sintegra.Validating
        Try
            ' Only exactly empty text is marked before the txt_DescCampo check. A numeric code
            ' must exist in TBL_SINTEGRA_DOCUMENTOS. Example: code 12 with no row is marked
            ' "Nenhum Sintegra com este Código" and focus stays; a code that is found fills
            ' lbl_Sintegra and clears the mark.
            If txt_Sintegra.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ElseIf txt_Sintegra.Text <> txt_DescCampo Then

                If IsNumeric(txt_Sintegra.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo Sintegra."
                    Application.DoEvents()

                    Dim Tb1 As New ADODB.Recordset
                    Dim ssql As String = ""

                    With Tb1
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ssql = "SELECT DS_SINTEGRA FROM DBO.TBL_SINTEGRA_DOCUMENTOS WHERE CD_SINTEGRA = " & txt_Sintegra.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb1, ssql)
                    ssql = vbNullString

                    If Tb1.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Nenhum Sintegra com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Sintegra.Text = Tb1.Fields("DS_SINTEGRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Tb1.Close()
                    Tb1 = Nothing
                Else
                    ' Non-numeric text clears the description and marks the field without
                    ' cancelling, so focus can still leave.
                    lbl_Sintegra.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sintegra_Click(sender As Object, e As EventArgs) Handles btn_Sintegra.Click
        Try
            ' frm_Nome is set to this form's name before the Sintegra search opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqSintegra, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
