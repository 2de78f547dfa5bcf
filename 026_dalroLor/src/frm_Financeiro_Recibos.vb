' Maintains receipt records in TBL_FINANCEIRO_RECIBO: entering, editing, deleting, copying,
' auditing and printing them, with the amount written out in words. Toolbar buttons only send the
' keystroke mapped to their action, and the form's KeyDown handler turns each keystroke into a
' call to Novo, Gravar, Relatorio, Alterar, Excluir, Cancelar or the search. Gravar validates the
' fields and writes them through the shared TbRecibo recordset. Localizar then reloads the row
' from the SEL_FINANCEIRO_RECIBO view, and Controla_Botoes(4) sets browse mode and records an
' audit entry. The global Codigo_Pesquisado carries the code to load into Localizar, which clears
' it again. TbPermissoes is filled in Load and must be open before anything reads its X_ flags.
Imports nMivorio.TabOrder
Imports ADODB
Imports System.Reflection

Public Class frm_Financeiro_Recibos
    ''' <summary>
    ''' Receipt row being shown or edited. Localizar opens it on the view row. Gravar updates that
    ''' row, or opens an empty table query when the recordset is closed. Novo(2) closes it so the
    ''' next save inserts.
    ''' </summary>
    Dim TbRecibo As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user. Get_Permissao_Usuario fills it in Load, and
    ''' Controla_Botoes, Relatorio, FormClosing and KeyDown read its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR flags.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Item code of the loaded receipt, used only in the report filter. Localizar changes it only
    ''' when CD_ITEM is numeric, so it keeps its previous value (0 at start) otherwise.
    ''' </summary>
    Dim Cd_Item As Long
    ''' <summary>
    ''' Audit snapshots of the screen values. A one-element array, as left by ReDim (0), means "no
    ''' earlier snapshot". Controla_Botoes(4) writes an audit entry only when the earlier array is
    ''' longer than that.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Reads the permission row for this form name and the logged user into TbPermissoes. It marks
    ''' the caption read-only when none of the include, delete or alter flags is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                   "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' ********************************************************
                If .Fields("X_INCLUIR").Value = False And
                   .Fields("X_EXCLUIR").Value = False And
                   .Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                              Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's shared image list, so each index
    ''' must match the order of images in frm_Principal.img_Menus.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus                  'Carrega as imagens do Menu Principal
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)                 'Novo
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)               'Alterar
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)              'Excluir
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)            'Pesquisar
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)             'Imprimir
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)               'Salvar
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)             'Cancelar
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)                'Ajuda
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)           'Informação do Sistema
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)                 'Sair
            btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                              Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 for a new record, 3 for editing, 4 for browsing a
    ''' loaded record. Any other value changes nothing inside the Select. Callers rely on btn_Editar
    ''' being disabled in modes 1 and 3, and enabled in mode 4 when X_ALTERAR is set, to tell
    ''' whether the form holds unsaved input.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three rights always gets the same locked state, whatever
            ' mode is asked for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' The modes below switch fields through Habilita_Campo with 1 when the matching
                ' right allows input and 2 otherwise, the same value used for the read-only user
                ' above.
                Select Case Comando
                    Case 1   '"Novo Registro"
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ' A new record starts without audit snapshots, so its first save is not
                        ' compared against the record shown before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()
                        ' Fills the branch with the session's default and runs its Validating
                        ' handler directly, with a throwaway CancelEventArgs, so lbl_Filial shows
                        ' the branch name; any Cancel it sets is ignored.
                        ed_Filial.Text = Codigo_Filial
                        Call ed_Filial_Validating(Me, New System.ComponentModel.CancelEventArgs)

                        ' Shows the value Busca_MaxItem returns for CD_RECIBO in the lookup box.
                        ' lbl_Cod stays non-numeric, which is what marks the record as not yet
                        ' saved.
                        txt_Codigo.Text = Busca_MaxItem("CD_RECIBO", "TBL_FINANCEIRO_RECIBO", "")

                        ed_Extenso.Text = ""

                        ' Zeroes blank amounts and computes the total and its text, so a fresh
                        ' form already shows 0.00 values.
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Enters edit mode only with X_ALTERAR. Delete is offered here only with
                    ' X_EXCLUIR as well. Without X_ALTERAR nothing changes.
                    Case 3  '"Alterar"
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Browse mode: fields locked, Save, Delete and Cancel off, New and Edit
                    ' following the user's rights.
                    Case 4   '"Pesquisando"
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

                        '--------------------------------------------------------------------------------------
                        'ROTINA DE AUDITORIA
                        '--------------------------------------------------------------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Audit trace: loading receipt 5 resets the earlier array in Localizar, so
                        ' nothing is written and the snapshot is kept. After editing and saving,
                        ' Localizar reloads the same code without a reset, and this comparison of
                        ' the new snapshot with the kept one writes the change against lbl_Cod.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_RECIBO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '--------------------------------------------------------------------------------------

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the loaded receipt. Comando 0 selects the normal layout and any other value the
    ''' second model. An unsaved record is saved first, and printing stops if that save does not
    ''' produce a code.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)
        Try
            ' No numeric code means the record was never saved. Gravar(0) may exit on validation
            ' or a disabled Save button, and the second test then leaves without printing.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' A user who can edit and has the form in new or edit mode (Edit button off) is
                ' offered a save, so the printout can match what is on screen.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter ties item and receipt code. For example, Cd_Item 3 and lbl_Cod 120
            ' give "{SRE_FINANCEIRO_RECIBO.CD_ITEM} = 3 AND {SRE_FINANCEIRO_RECIBO.CD_RECIBO} =
            ' 120".
            Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & Cd_Item & " AND {SRE_FINANCEIRO_RECIBO.CD_RECIBO} = " & lbl_Cod.Text

            Select Case Comando
                Case 0
                    Call Centra_Relatorio("rel_Financeiro_Recibo_Normal.lay", "RECIBO.", "Emissão de Recibo", Nothing, "", 0)
                Case Else
                    Call Centra_Relatorio("rel_Financeiro_Recibo_Normal_Mod2.lay", "RECIBO.", "Emissão de Recibo", Nothing, "", 0)
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to edit mode. A disabled Edit button means the form is already editing or the user
    ''' lacks the right, so the call is ignored.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Drops unsaved changes. A loaded record is reread from the database through Localizar; an
    ''' unsaved new record is cleared and restarted in new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded receipt after confirmation, or discards an unsaved new one, and then
    ''' leaves the form empty in new mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão da Moeda : " & txt_Nominal.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' The row is removed by CD_RECIBO alone, so the receipt code must be numeric,
                ' which the test above guarantees.
                Call Deleta_Dados("TBL_FINANCEIRO_RECIBO", "(CD_RECIBO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Novo(2) skips the save prompt and closes TbRecibo, so the next save inserts a row
            ' instead of updating the deleted one.
            Call Novo(2)

            If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the form. An insert takes its code from Busca_Identity, and the record
    ''' is then reloaded through Localizar so the screen shows stored values and enters browse mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled Save button means the form is browsing or the user lacks the right.
            ' Relatorio, Novo and FormClosing depend on this early exit when they call Gravar
            ' unconditionally.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Runs first so every amount is numeric and the total and words are current before the
            ' checks and the CDbl conversions below.
            Call Formata_Campos()
            ' Queues a Tab keystroke so focus leaves the control being typed in.
            Call SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Testa Filial
            If IsNumeric(ed_Filial.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Testa Cliente
            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Testa Documento
            If IsNumeric(txt_Documento.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Testa Data de Recebimento
            If IsDate(txt_DtRecebimento.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data do Recibo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Testa Valor
            If txt_VlRecebido.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "O Valor do Recibo deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            'Testa Nominal
            If Trim(txt_Nominal.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nominal, "A Descrição Nominal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The checks above only mark controls. This single test on the same shared provider,
            ' which the field Validating handlers also write to, decides whether saving goes on,
            ' and focus moves to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbRecibo
                ' State 0 means closed, as after Novo(2) or on first use. Opening a query that
                ' matches no receipt gives an updatable, empty recordset with the table's columns,
                ' ready for AddNew.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_FINANCEIRO_RECIBO WHERE (CD_RECIBO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                ' Only an insert sets the creating user and origin 0. Copiar_Registro marks its
                ' copies with origin 1.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If
                ' These columns are written on both insert and update. On update the recordset is
                ' the view row Localizar opened, so these writes modify that row.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_ENTIDADE").Value = txt_Cliente.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                ' The history code is optional: a blank or non-numeric entry is stored as NULL,
                ' matching its Validating handler, which accepts an empty field.
                If IsNumeric(txt_Historico.Text) = True Then
                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                Else
                    .Fields("CD_HISTORICO").Value = DBNull.Value
                End If
                ' The amounts arrive as text in Standard format from Formata_Campos and are turned
                ' back into Double here.
                .Fields("VL_RECIBO").Value = CDbl(txt_VlRecebido.Text)
                .Fields("VL_JURO").Value = CDbl(txt_VlJuros.Text)
                .Fields("VL_MULTA").Value = CDbl(txt_VlMulta.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                .Fields("DT_RECIBO").Value = txt_DtRecebimento.Text
                .Fields("DS_NOMINAL").Value = txt_Nominal.Text
                .Fields("DS_EXTENSO").Value = ed_Extenso.Text
                If IsDBNull(txt_Referente.Text) = False Then
                    .Fields("DS_REFERENTE").Value = txt_Referente.Text
                Else
                    .Fields("DS_REFERENTE").Value = DBNull.Value
                End If
                ' The update time comes from the server clock through Busca_DataHora_Servidor
                ' rather than from the workstation.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

            ' Both branches reload through Localizar. For a new receipt the identity just created
            ' becomes lbl_Cod first, and because that equals Codigo_Pesquisado the audit baseline
            ' is not reset.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_RECIBO")
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Discards pending field changes on a positioned recordset, so a failed save does not
            ' leave edits that the next Update would write.
            If TbRecibo.State = 1 AndAlso Not TbRecibo.BOF AndAlso Not TbRecibo.EOF Then TbRecibo.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the receipt whose code is in Codigo_Pesquisado from the SEL_FINANCEIRO_RECIBO view
    ''' into TbRecibo and the form, then sets browse mode. The recordset stays open for a later
    ''' Gravar.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no code was requested. For example, a search closed without a choice
            ' leaves it at 0 and this call does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' A different receipt starts a fresh audit history. Reloading the same code keeps the
            ' earlier snapshot, so Controla_Botoes(4) can record what a save changed.
            If CStr(Codigo_Pesquisado) <> lbl_Cod.Text Then ReDim Vetor_Dados_Anterior(0)
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Sql As String = ""
            With TbRecibo
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_RECIBO WHERE (CD_RECIBO = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The request is consumed here, so a later Localizar without a new code exits at
                ' the first check.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' An empty result only ends the loading indicator; fields and buttons are left as
                ' they are.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub 'Não há dados com esta condição
                End If

                ' Each column is copied only if it passes IsNumeric, IsDate or IsDBNull, so NULL
                ' columns leave the control as Type_Cast set it.
                If IsNumeric(.Fields("CD_RECIBO").Value) Then lbl_Cod.Text = .Fields("CD_RECIBO").Value
                If IsNumeric(.Fields("CD_RECIBO").Value) = True Then txt_Codigo.Text = .Fields("CD_RECIBO").Value

                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_HISTORICO").Value) Then txt_Historico.Text = .Fields("CD_HISTORICO").Value
                If IsNumeric(.Fields("VL_RECIBO").Value) Then txt_VlRecebido.Text = .Fields("VL_RECIBO").Value
                If IsNumeric(.Fields("VL_JURO").Value) Then txt_VlJuros.Text = .Fields("VL_JURO").Value
                If IsNumeric(.Fields("VL_MULTA").Value) = True Then txt_VlMulta.Text = .Fields("VL_MULTA").Value
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                If IsNumeric(.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                If IsDBNull(.Fields("DS_NOMINAL").Value) = False Then txt_Nominal.Text = .Fields("DS_NOMINAL").Value
                If IsDBNull(.Fields("DS_REFERENTE").Value) = False Then txt_Referente.Text = .Fields("DS_REFERENTE").Value
                If IsDBNull(.Fields("DS_EXTENSO").Value) = False Then ed_Extenso.Text = .Fields("DS_EXTENSO").Value

                If IsDate(.Fields("DT_RECIBO").Value) Then txt_DtRecebimento.Text = .Fields("DT_RECIBO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then Cd_Item = .Fields("CD_ITEM").Value

                ' Passes the origin column, 0 for receipts saved here and 1 for copies, to the
                ' shared extra-information display.
                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' User, branch, client and history names come from the view's joined columns, not
                ' from the table.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If IsDBNull(.Fields("DS_ENTIDADE").Value) = False Then lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                If IsDBNull(.Fields("DS_HISTORICO").Value) = False Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value
            End With

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares an empty receipt. Comando 0 is a user request: it needs the New button and offers
    ''' to save unsaved input. Comando 2 comes from Excluir and closes the recordset. Every value
    ''' ends with cleared fields and mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Edit button off means new or edit mode, so there may be unsaved input to save
                ' first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            With TbRecibo
                ' After a delete the open recordset still points at the removed row; closing it
                ' makes Gravar open a fresh empty query and insert.
                If Comando = 2 Then
                    If .State = 1 Then .Close()
                End If
            End With
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                  Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the loaded receipt on the server, then loads the copy. The copy gets a new
    ''' identity, the current user as creator and updater, the server time for both dates, and
    ''' origin 1.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()
            ' INSERT ... SELECT copies the row without sending it through the client. The column
            ' lists must stay in the same order, since each SELECT expression fills the INSERT
            ' column at the same position.
            Dim Sql As String = "INSERT INTO DBO.TBL_FINANCEIRO_RECIBO (CD_EMPRESA, CD_FILIAL,     CD_USUARIO,             CD_USUARIOAT,       CD_ENTIDADE, CD_HISTORICO, DS_EXTENSO, DS_REFERENTE, DS_NOMINAL, DT_RECIBO, DT_CADASTRO, DT_ATUALIZACAO, NR_DOCUMENTO, VL_RECIBO, VL_DESCONTO, VL_JURO, VL_MULTA, VL_TOTAL, CD_ITEM, CD_ORIGEM_DADOS)" &
                                "SELECT                                 CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_ENTIDADE, CD_HISTORICO, DS_EXTENSO, DS_REFERENTE, DS_NOMINAL, DT_RECIBO, GETDATE(),   GETDATE(),      NR_DOCUMENTO, VL_RECIBO, VL_DESCONTO, VL_JURO, VL_MULTA, VL_TOTAL, CD_ITEM, 1 " &
                                "FROM DBO.TBL_FINANCEIRO_RECIBO " &
                                "WHERE (CD_RECIBO = " & lbl_Cod.Text & ")"
            ConexaoBd.CnBanco.Execute(Sql)

            ' The identity of the inserted copy becomes the code Localizar loads, so the form
            ' switches to the copy.
            Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_RECIBO")
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                 Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the four amount fields and derives the total and its written form. Field
    ''' validation, Gravar and the new-record setup all call it so the total never lags the inputs.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any non-numeric amount, including blank, becomes 0, so the CDbl calls below cannot
            ' fail on these fields.
            If IsNumeric(txt_VlJuros.Text) = False Then
                txt_VlJuros.Text = 0
            End If
            If IsNumeric(txt_VlMulta.Text) = False Then
                txt_VlMulta.Text = 0
            End If

            If IsNumeric(txt_VlRecebido.Text) = False Then
                txt_VlRecebido.Text = 0
            End If

            If IsNumeric(txt_VlDesconto.Text) = False Then
                txt_VlDesconto.Text = 0
            End If

            txt_VlJuros.Text = Format(txt_VlJuros.Text, "Standard")
            txt_VlMulta.Text = Format(txt_VlMulta.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_VlRecebido.Text = Format(txt_VlRecebido.Text, "Standard")

            ' Total = received + interest + fine - discount. For example, 100 + 2.50 + 1.00 - 5.00
            ' = 98.50, which is then reformatted with two decimals.
            ed_VlTotal.Text = CDbl(txt_VlRecebido.Text) + CDbl(txt_VlJuros.Text) + CDbl(txt_VlMulta.Text) - CDbl(txt_VlDesconto.Text)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            ' The written-out amount is always rebuilt from the displayed total, so it follows any
            ' change to the four inputs.
            ed_Extenso.Text = NumeroToExtenso(ed_VlTotal.Text)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets if open and releases the form through Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbRecibo.State = 1 Then TbRecibo.Close()
            TbRecibo = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save on close only when the user can edit and the form is in new or edit mode.
    ''' Choosing Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' Pending error marks on the shared provider keep the form open, so a save that
                ' failed validation does not silently drop the input.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for the action keys. Toolbar buttons send these same keys, so keyboard and
    ''' mouse run one path. Shift with a key is ignored, and each branch exits after its action.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            'NOVO REGISTRO
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Exit Sub
            End If

            'SALVAR REGISTRO
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            'PESQUISAR REGISTROS
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, a user who can edit and is in new or edit mode may save, but
                ' only when Verifica_Localizar returns true for the current code. Declining clears
                ' the error marks so the check below does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_RECIBO", "CD_RECIBO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Error marks left by a failed save stop the search, keeping the unsaved input on
                ' screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                ' The search form receives this form's name through frm_Nome. Localizar afterwards
                ' loads whatever code the search left in Codigo_Pesquisado and does nothing if it
                ' is still 0.
                Call Centra_Pesquisa(frm_PesqFinanceiro_Recibo, "frm_Financeiro_Recibo", False, False)
                Call Localizar()
                Exit Sub
            End If

            ' IMPRIMIR REGISTRO
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio(0)
                Exit Sub
            End If

            'ALTERAR REGISTRO
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            'EXCLUIR REGISTRO
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            'CANCELAR ALTERAÇÃO DO REGISTRO
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves before Cancelar reloads or clears the fields.
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Call Cancelar()
                Exit Sub
            End If

            'INFORMAÇÕES SOBRE AS TABELAS
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_RECIBO", "SEL_FINANCEIRO_RECIBO")
                Exit Sub
            End If

            'SAIR
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key typed on the form.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Startup order: tab order, permissions into TbPermissoes, menus, images, saved settings and
    ''' focus handling, then TbRecibo on the shared connection, and Novo(0) last, because it reaches
    ''' Controla_Botoes, which reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SetTab As New TabOrderManager(Me)
        Try
            Dim scheme As TabOrderManager.TabScheme = TabOrderManager.TabScheme.DownFirst
            SetTab.SetTabOrder(scheme)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' The client-side cursor is set once here. Localizar and Gravar later open TbRecibo
            ' relying on this connection and cursor location.
            With TbRecibo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nominal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nominal.GotFocus
        Try
            Call ComFocus(Me, txt_Nominal, "Nome da Moeda no Plural.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Letras filters every typed character before it reaches the payee name box.
    ''' </summary>
    Private Sub txt_Nominal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nominal.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' The payee name must not be blank. The same rule is checked again in Gravar, because
    ''' Validating only runs when the box loses focus.
    ''' </summary>
    Private Sub txt_Nominal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nominal.Validating
        Try
            If txt_Nominal.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Nominal.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nominal, "Nome da Moeda no Plural é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nominal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends the key mapped to its action, found by Busca_Descricao_Tecla, so
    ''' the form's KeyDown handler does the work.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set to this form before the search key is sent, so the search window can see
    ''' which form opened it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nominal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Nominal.TextChanged

    End Sub

    ''' <summary>
    ''' A form opened from another screen with frm_Nome set to "CHAMOU_CADASTRO" loads the requested
    ''' receipt once visible, but only if a code greater than zero was left in Codigo_Pesquisado.
    ''' </summary>
    Private Sub frm_Financeiro_Recibos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"    'Chamar a Tela
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nominal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nominal.LostFocus
        Try
            Call SemFocus(Me, txt_Nominal, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Referente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Dados de Referência.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub

    Private Sub txt_VlDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.GotFocus
        Call ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    ''' <summary>
    ''' NumerosD receives the key code and the box's current text, and its result replaces the typed
    ''' character; the date, code and document boxes use Numeros without the text.
    ''' </summary>
    Private Sub txt_VlDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlDesconto.LostFocus
        Call SemFocus(Me, txt_VlDesconto, 1)
    End Sub

    ''' <summary>
    ''' A changed discount recalculates the total and the written amount at once.
    ''' </summary>
    Private Sub txt_VlDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlDesconto.Validating
        Try

            If txt_VlDesconto.Text = txt_DescCampo Then Exit Sub    'Verifica se o conteúdo mudou

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlJuros_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlJuros.GotFocus
        Call ComFocus(Me, txt_VlJuros, "Valor do Juro.", 0)
    End Sub

    Private Sub txt_VlJuros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlJuros.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlJuros_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlJuros.LostFocus
        Call SemFocus(Me, txt_VlJuros, 1)
    End Sub

    Private Sub txt_VlJuros_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlJuros.Validating
        Try
            If txt_VlJuros.Text = txt_DescCampo Then Exit Sub    'Verifica se o conteúdo mudou
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMulta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMulta.GotFocus
        Call ComFocus(Me, txt_VlMulta, "Valor da Multa.", 0)
    End Sub

    Private Sub txt_VlMulta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMulta.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMulta.LostFocus
        Call SemFocus(Me, txt_VlMulta, 1)
    End Sub

    Private Sub txt_VlMulta_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMulta.Validating
        Try

            If txt_VlMulta.Text = txt_DescCampo Then Exit Sub    'Verifica se o conteúdo mudou
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRecebimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.GotFocus
        Call ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.LostFocus
        Call SemFocus(Me, txt_DtRecebimento, 1)
    End Sub

    Private Sub txt_DtRecebimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date passes here and is caught by the IsDate check in Gravar. A non-blank date that
    ''' Format_Data rejects keeps focus in the box.
    ''' </summary>
    Private Sub txt_DtRecebimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try

            'Testa a Data do Recibo
            If Trim(txt_DtRecebimento.Text) <> "" Then
                If Format_Data(txt_DtRecebimento, txt_DtRecebimento.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                          Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, txt_Historico, 1)
    End Sub

    ''' <summary>
    ''' The search key in the history box opens the same search as the button beside it.
    ''' </summary>
    Private Sub txt_Historico_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Historico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the history code among active entries (X_ATIVO = 1) and shows its description. An
    ''' unknown code is marked and keeps focus. A non-numeric entry, including blank, clears the
    ''' label and mark, since the field is optional.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
        Try
            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()
                Dim TbHistoricos As New ADODB.Recordset
                With TbHistoricos
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim Sql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbHistoricos, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbHistoricos = Nothing
            Else
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                           Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico.Click
        Try
            frm_Chamou = Me.Name
            ' frm_Nome gets this form's name plus "_Historicos", unlike the branch and client
            ' lookups, which pass the bare form name.
            frm_Nome = Me.Name & "_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the branch code against the branches of the current company and shows its name.
    ''' Controla_Botoes also calls it directly when filling the default branch for a new receipt.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' Blank is marked but not cancelled, so focus can still leave; Gravar blocks the save
            ' through the mark.
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbFilial As New ADODB.Recordset
                With TbFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The branch must belong to Codigo_Empresa, so a code that exists only under
                    ' another company counts as not found.
                    Dim Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbFilial = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                           Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the branch search with this form's name in frm_Nome.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlRecebido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlRecebido.GotFocus
        Call ComFocus(Me, txt_VlRecebido, "Valor do Recebimento/Pagamento.", 0)
    End Sub

    Private Sub txt_VlRecebido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlRecebido.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlRecebido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlRecebido.LostFocus
        Call SemFocus(Me, txt_VlRecebido, 1)
    End Sub

    ''' <summary>
    ''' The received amount must be numeric and above zero. The mark is set before Formata_Campos
    ''' turns an invalid entry into 0 and recalculates the total.
    ''' </summary>
    Private Sub txt_VlRecebido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlRecebido.Validating
        Try
            If txt_VlRecebido.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_VlRecebido.Text) AndAlso CDbl(txt_VlRecebido.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "Valor Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                         Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entered client code against SEL_CLIENTES. A hit shows the name, copies it into
    ''' the payee box and displays the client's notes; an unknown code is marked and keeps focus.
    ''' </summary>
    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cliente.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()
                Dim TbFil As New ADODB.Recordset
                With TbFil
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_CIDADE, DS_UF FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = " & txt_Cliente.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFil, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Cliente com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                        ' Selecting a client overwrites any payee name typed earlier with the
                        ' client's name.
                        txt_Nominal.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        Call ExibirMensagemObservacaoEntidade(txt_Cliente.Text)
                    End If
                    .Close()
                End With
                TbFil = Nothing
            Else
                lbl_Cliente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                           Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The client's notes are shown only when the search reports that a record was chosen.
    ''' </summary>
    Private Sub btn_Cliente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            If SelecionouRegistroPesquisa = True Then
                Call ExibirMensagemObservacaoEntidade(txt_Cliente.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, txt_Documento, "Número do Documento.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only blankness is checked here; Gravar also requires the document number to be numeric.
    ''' </summary>
    Private Sub txt_Documento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating
        Try
            If Trim(txt_Documento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change log opens only for a saved receipt, identified by a numeric lbl_Cod.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Sends the print key, which reaches Relatorio(0) and the normal layout.
    ''' </summary>
    Private Sub btn_Imprimir_Recibo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Recibo.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The second model bypasses the key dispatch and calls Relatorio with 1, selecting the
    ''' alternate layout.
    ''' </summary>
    Private Sub btn_Imprimir_Recibo_Modelo_Dois_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Recibo_Modelo_Dois.Click
        Call Relatorio(1)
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
    ''' Code box used only to look up a receipt: a code found in TBL_FINANCEIRO_RECIBO is loaded,
    ''' and a missing one shows a message, clears the box and starts a new record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            Dim Periodo As String = ""

            If IsNumeric(txt_Codigo.Text) = True Then
                Dim TbConsulta As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With TbConsulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' When both parts of the main status bar's period text read as dates
                    ' (characters 1 to 10, and from character 14), the lookup is limited to
                    ' receipts dated in that range. The dates are sent as yyyy-MM-dd with CONVERT
                    ' style 102.
                    If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                        Periodo = " AND (DT_RECIBO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "'" & ", 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "'" & ", 102))"
                    End If
                    Dim Sql As String = "SELECT * FROM DBO.TBL_FINANCEIRO_RECIBO WHERE (CD_RECIBO = " & txt_Codigo.Text & ")" & Periodo & ""
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConsulta, Sql)
                    Sql = String.Empty
                    ' The code is passed through Codigo_Pesquisado, which Localizar reads and then
                    ' clears.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_RECIBO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                TbConsulta = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                       Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The copy button calls Copiar_Registro directly, not through a mapped key.
    ''' </summary>
    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub
End Class
