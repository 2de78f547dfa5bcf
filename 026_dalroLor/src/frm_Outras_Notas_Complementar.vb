' Edits the complementary-value entries (rate, base, value, fiscal operation, optional material,
' description) attached to the note currently open in frm_Outras_Notas. Header fields and the note
' code ed_Entrada are copied from that parent form, and the entries are listed in a grid read from
' the SEL_NOTAS_EMITIDAS_COMPLEMENTARES view. One entry at a time is loaded into the edit fields
' through TbNFEntradaParcelas and written back to TBL_NOTAS_EMITIDAS_COMPLEMENTARES. The New,
' Edit, Delete, Print, Save, Cancel, Info and Exit buttons only send their shortcut keys, which
' the form's KeyDown handler dispatches. Controla_Botoes switches between blank entry mode (1),
' edit mode (3) and view mode (4), using the permission flags loaded at Load.
Imports ADODB
Imports Mivorio.Empresarial.Design.ViewModels
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Entities
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.IntegracaoBigData


Public Class frm_Outras_Notas_Complementar
    ''' <summary>
    ''' Holds the single entry being shown or edited. Localizar reopens it for one CD_ITEM, and
    ''' Gravar writes through it, so after a load it sits on that row and an update changes it in
    ''' place. Novo(2) closes it so the next save reopens an empty set.
    ''' </summary>
    Dim TbNFEntradaParcelas As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' One-row recordset with the sum of VL_COMPLEMENTAR for the note. Its SQL is set only once,
    ''' while Source is empty; later refreshes just requery it, so it keeps the note code that was
    ''' in ed_Entrada at that first call.
    ''' </summary>
    Dim TbNFEntrada_Total As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Permission row with the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form and user. It
    ''' is filled at Load and read by Controla_Botoes, Relatorio and FormClosing, which all expect
    ''' it to have a current row.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked entry, used to reselect that row after the grid
    ''' reloads. Excluir lowers it by one after a delete, so deleting the entry at row 3 reselects
    ''' row 2. Values of 0 or less select nothing extra.
    ''' </summary>
    Dim Linha_Atual As Integer
#Region "Variásveis de Detecção de Alterações"
    Dim Vl_Parcela_Localizada As String
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(4) fills Vetor_Dados_Atual from the
    ''' screen, compares it with Vetor_Dados_Anterior, and then keeps it as the new baseline. A
    ''' one-element array marks "no baseline yet".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
#End Region
    ''' <summary>
    ''' Opens the permission row for this form name and the current user code, then appends " -
    ''' SOMENTE LEITURA" to the caption when all three rights are False. Errors, including a missing
    ''' row, go to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim S_SQL As String = ""
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                S_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')"
                S_SQL = S_SQL & " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, S_SQL)
                S_SQL = String.Empty

                If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then Me.Text = Me.Text & " - SOMENTE LEITURA"

            End With

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Toolbar icons are taken by fixed index from the main form's shared image list, so these
    ''' indexes must stay in step with that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Nav_Bar.ImageList = frm_Principal.img_Menus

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

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 clears the fields into entry mode, 3 unlocks the current entry for editing, and 4
    ''' sets view mode and logs changes. Any other value only updates the status text. A user with
    ''' none of the three rights gets every field locked and the action buttons off, whatever
    ''' Comando says.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes!X_INCLUIR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to one element means the next switch to view
                        ' mode (after the first save and reload) sets a baseline instead of
                        ' logging differences against data from another entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' An empty item number marks the entry as new. Gravar then calls AddNew
                        ' and takes the next item number, while Cancelar and Excluir treat the
                        ' form as having no entry selected.
                        ed_NrItem.Text = ""

                        Call Formata_Campos()
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without X_ALTERAR nothing changes here and the form stays in view mode.
                    ' Delete is enabled only when the user also has X_EXCLUIR.
                    Case 3
                        If TbPermissoes!X_ALTERAR = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        'LOG de Alterações
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_COMPLEMENTARES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure there is a note code before printing. If ed_Entrada is not numeric it runs Gravar
    ''' and stops when it is still not numeric. With update rights and the form in entry or edit
    ''' mode (Edit disabled), it offers to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(ed_Entrada.Text) Then
                Call Gravar(0)
                If Not IsNumeric(ed_Entrada.Text) Then Exit Sub
            ElseIf TbPermissoes!X_ALTERAR = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The Crystal selection formula limits the report to this note's code, and CLng makes
            ' sure only a number goes into it. The print-settings form is shown before
            ' Centra_Relatorio runs.
            Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_COMPLEMENTARES.CD_NOTA} = " & CLng(ed_Entrada.Text)
            Call Centra_Relatorio("rel_Nota_Faturamento_Complementares.lay", "DADOS DA NOTA FISCAL - VALORES COMPLEMENTARES.", "Relatório de Nota Fiscal - Valores Complementares")

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Editing is refused while the parent note status is 2 or 99. The status text is compared with
    ''' numbers through VB conversion, so a non-numeric status raises an error that the Catch
    ''' reports. A disabled Edit button means the form is already editing or the user lacks rights.
    ''' </summary>
    Private Sub Alterar()
        Try
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & frm_Outras_Notas.ed_Documento.Text & " FINALIZADA." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                If btn_Editar.Enabled = False Then
                    Exit Sub
                Else
                    Call Controla_Botoes(3)
                    If txt_VlBase_Complementar.Enabled Then txt_VlBase_Complementar.Focus()
                    st_Status.Text = "Pronto."
                End If
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When an entry is selected, it is reloaded from the database, which throws away unsaved
    ''' changes. With no entry selected, the fields are reset and the form goes back to blank entry
    ''' mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(ed_NrItem.Text) Then
                ' Codigo_Pesquisado is a shared variable that Localizar reads and then resets, so
                ' it must be set right before the call.
                Codigo_Pesquisado = CLng(ed_NrItem.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Needs a selected entry (a numeric item number). For a saved note it asks for confirmation,
    ''' deletes the entry by note and item, and renumbers the rest. Without a note code it only asks
    ''' whether to abandon the entry. Both paths then reload the grid, recalculate instalments from
    ''' the parent total and payment form, refresh the totals, and reset to a blank entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            ElseIf Not IsNumeric(ed_NrItem.Text) Then
                MsgBox("Nenhuma Parcela Selecionada. Selecione uma Parcela com 2 cliques na Tabela!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            Else
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(ed_Entrada.Text) Then
                    If MsgBox("Confirma Exclusão Parcela Nr. : " & ed_NrItem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    Else
                        Call Loading_Inicia(False)

                        Call Deleta_Dados("TBL_NOTAS_EMITIDAS_COMPLEMENTARES", "(CD_NOTA = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(ed_NrItem.Text) & ")")
                        ' Renumbering keeps item numbers contiguous. Example: with items 1, 2 and
                        ' 3, deleting 2 leaves 1 and 3, and Atualiza_Numero_Parcelas turns 3 into
                        ' 2.
                        Linha_Atual = Linha_Atual - 1
                        Call Atualiza_Numero_Parcelas()
                    End If
                ElseIf MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Carrega_Grid_Parcelas()
                Call Atualiza_Valor_Parcelas(Me, ed_Entrada.Text, "0", frm_Outras_Notas.ed_VlTotalNF.Text, "0", dgv_Detalhamento, st_Status, True, frm_Outras_Notas.txt_FrPagto.Text)
                Call Carrega_Totais_Parcelas()
                ' Novo(2) closes the single-entry recordset, which still points at the deleted
                ' row, so the next save starts from an empty set.
                Call Novo(2)
                If txt_VlBase_Complementar.Enabled Then txt_VlBase_Complementar.Focus()
                st_Status.Text = "Pronto."
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the fields, writes one entry (insert when ed_NrItem is blank, otherwise update of
    ''' the loaded row), then reloads it and refreshes the totals. It does nothing when Save is
    ''' disabled, which also blocks the calls from Relatorio, Novo and FormClosing outside entry or
    ''' edit mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending Tab moves focus off the current field, so its Validating handler can format
            ' or flag it before the checks below run.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Operation is the only field required here. Other fields take part only through
            ' errors left on the ErrorProvider by their Validating handlers, such as an unknown
            ' material code.
            If Not IsNumeric(txt_Operacao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Código da Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFEntradaParcelas
                Dim S_SQL As String
                ' State 0 means closed. A closed recordset (new entry after Novo(2), or the first
                ' save) is opened on CD_NOTA = 0, which returns no rows but gives an updatable set
                ' for AddNew. When it is open it sits on the row Localizar loaded, and the
                ' assignments below update that row.
                If .State = 0 Then
                    S_SQL = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_COMPLEMENTARES WHERE (CD_NOTA = 0)"
                    Call .Open(S_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    S_SQL = String.Empty
                End If
                If Not IsNumeric(ed_NrItem.Text) Then
                    .AddNew()
                    ' The next item number is taken within the parent form's note code and shown
                    ' in ed_NrItem, so the CD_ITEM assignment below stores it.
                    ed_NrItem.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_COMPLEMENTARES", "CD_NOTA = " & CLng(frm_Outras_Notas.lbl_Cod.Text)) 'Acha o Próximo Código da Parcela
                    ' The creating user is set only on insert. CD_USUARIOAT is overwritten on
                    ' every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_NOTA").Value = ed_Entrada.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = ed_NrItem.Text
                ' Formata_Campos above has replaced any non-numeric text in these three fields
                ' with 0, so CDbl gets a number even for blank fields.
                .Fields("AL_COMPLEMENTAR").Value = CDbl(txt_AlComplementar.Text)
                .Fields("VL_COMPLEMENTAR").Value = CDbl(txt_VlComplementar.Text)
                .Fields("VL_BASE_COMPLEMENTAR").Value = CDbl(txt_VlBase_Complementar.Text)
                .Fields("CD_OPERACAO").Value = txt_Operacao.Text

                ' Material is optional: a non-numeric code is stored as NULL. Likewise, a blank
                ' description below is stored as NULL rather than as empty text.
                If IsNumeric(txt_Produto.Text) Then
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                Else
                    .Fields("CD_MATERIAL").Value = System.DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_DESCRICAO_COMPLEMENTAR").Value = txt_OBS.Text
                Else
                    .Fields("DS_DESCRICAO_COMPLEMENTAR").Value = System.DBNull.Value
                End If

                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading through Localizar fills the fields that come only from the view (logins,
            ' descriptions, dates), switches to view mode, and takes the change-log snapshot.
            Codigo_Pesquisado = CLng(ed_NrItem.Text)

            Call Localizar()
            Call Carrega_Totais_Parcelas()

            ' When the global X_Novo_Registro_Item flag is on, the New shortcut is queued so the
            ' form goes straight to another blank entry.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            ' CancelUpdate runs only when the recordset is open and on a row, so that the call
            ' itself does not fail while the original error is being handled.
            If TbNFEntradaParcelas.State = 1 AndAlso Not TbNFEntradaParcelas.BOF AndAlso Not TbNFEntradaParcelas.EOF Then TbNFEntradaParcelas.CancelUpdate()
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads entry Codigo_Pesquisado of note ed_Entrada into the fields and switches to view mode.
    ''' It returns at once when the code equals Nothing. When no row matches, it still switches to
    ''' view mode with whatever the fields hold.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = Nothing Then Exit Sub

            ' Below, fields are set only when their column holds a number, date or non-null text,
            ' so a field that is skipped keeps what it held after Type_Cast(Me).
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFEntradaParcelas
                ' State 1 means open. The set is closed so it can be reopened with the new query.
                ' It reads the view, so login and description columns are available, and it still
                ' serves as the update target in Gravar.
                If .State = 1 Then .Close()
                Dim S_SQL As String
                S_SQL = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_COMPLEMENTARES WHERE (CD_ITEM = " & CLng(Codigo_Pesquisado) & ") AND(CD_NOTA = " & CLng(ed_Entrada.Text) & ")"
                Call .Open(S_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the shared code right after use stops a later Localizar call from
                ' reloading the same entry by mistake.
                Codigo_Pesquisado = Nothing
                S_SQL = String.Empty
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                Else
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_NrItem.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_OPERACAO").Value) Then txt_Operacao.Text = .Fields("CD_OPERACAO").Value
                    If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    If IsNumeric(.Fields("AL_COMPLEMENTAR").Value) Then txt_AlComplementar.Text = .Fields("AL_COMPLEMENTAR").Value
                    If IsNumeric(.Fields("VL_BASE_COMPLEMENTAR").Value) Then txt_VlBase_Complementar.Text = .Fields("VL_BASE_COMPLEMENTAR").Value
                    If IsNumeric(.Fields("VL_COMPLEMENTAR").Value) Then txt_VlComplementar.Text = .Fields("VL_COMPLEMENTAR").Value

                    If Not IsDBNull(.Fields("DS_DESCRICAO_COMPLEMENTAR").Value) Then txt_OBS.Text = .Fields("DS_DESCRICAO_COMPLEMENTAR").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    If Not IsDBNull(.Fields("DS_OPERACAO").Value) Then lbl_Operacao.Text = .Fields("DS_OPERACAO").Value
                    If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If

            End With
            ' View mode is set after the fields are filled, so the change-log snapshot in
            ' Controla_Botoes captures the loaded values.
            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it needs the New button enabled and offers to save when the
    ''' form is in entry or edit mode. Comando 2 comes after a delete and closes the single-entry
    ''' recordset. Both are refused while the parent status is 2 or 99.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Exit Sub
            Else
                st_Status.Text = "Aguarde... Adicionando Novo Registro."
                Application.DoEvents()

                If Comando = 0 Then
                    If btn_Novo.Enabled = False Then Exit Sub
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If

                If Comando = 2 Then If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()

                Call Type_Cast(Me)

                Call Formata_Campos()

                Call Controla_Botoes(1)
                st_Status.Text = "Pronto."
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the header from the parent note form. ed_Entrada receives the parent's note code,
    ''' which every query on this form filters by, so frm_Outras_Notas must be loaded with a note
    ''' before this form works.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lab_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEntrada.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            ed_Carteira.Text = frm_Outras_Notas.txt_Carteira.Text
            lab_Carteira.Text = frm_Outras_Notas.lbl_Carteira.Text
            ed_FrPagto.Text = frm_Outras_Notas.txt_FrPagto.Text
            lab_FrPagto.Text = frm_Outras_Notas.lbl_FrPagto.Text
            ed_VlLancamento.Text = frm_Outras_Notas.ed_VlTotalNF.Text
            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the total of VL_COMPLEMENTAR (ISNULL turns "no entries" into 0), then reloads the
    ''' grid and reformats the fields. The query is opened only the first time, and later calls just
    ''' requery it.
    ''' </summary>
    Private Sub Carrega_Totais_Parcelas()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            If TbNFEntrada_Total.Source = "" Then
                Dim S_SQL As String = ""
                With TbNFEntrada_Total
                    If .State = 1 Then .Close()
                    S_SQL = "SELECT ISNULL(SUM(VL_COMPLEMENTAR),0) AS VL_TOTAL FROM DBO.TBL_NOTAS_EMITIDAS_COMPLEMENTARES WHERE (CD_NOTA = " & CLng(ed_Entrada.Text) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNFEntrada_Total, S_SQL)
                    S_SQL = String.Empty
                End With
            End If
            With TbNFEntrada_Total
                .Requery(-1)
                ed_VlTotal.Text = .Fields("VL_TOTAL").Value
            End With

            Call Carrega_Grid_Parcelas()

            Call Formata_Campos()
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a fresh DataSet on each call and binds it through a new BindingSource shared by the
    ''' navigator bar and the grid, ordered by item number so row positions match renumbered items.
    ''' </summary>
    Private Sub Carrega_Grid_Parcelas()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim S_SQL As String

            S_SQL = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_COMPLEMENTARES WHERE (CD_NOTA = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Parcelas."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(S_SQL, ds, "SEL_NOTAS_EMITIDAS_COMPLEMENTARES", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_NOTAS_EMITIDAS_COMPLEMENTARES").TableName
            Nav_Bar.BindingSource = bs
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is deselected before the remembered row is selected, because a newly bound
                ' grid starts with its first row selected. An index of 0 needs no change.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
                dgv_Detalhamento.Focus()
            End If
            Call Loading_Fim(False)
            S_SQL = String.Empty

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Any of these four fields that does not hold a number is set to 0, then all four are
    ''' formatted with the "Standard" named format. Gravar relies on this before its CDbl
    ''' conversions.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0

            If Not IsNumeric(txt_AlComplementar.Text) Then txt_AlComplementar.Text = 0

            If Not IsNumeric(txt_VlComplementar.Text) Then txt_VlComplementar.Text = 0

            If Not IsNumeric(txt_VlBase_Complementar.Text) Then txt_VlBase_Complementar.Text = 0

            txt_AlComplementar.Text = Format(txt_AlComplementar.Text, "Standard")
            txt_VlComplementar.Text = Format(txt_VlComplementar.Text, "Standard")
            txt_VlBase_Complementar.Text = Format(txt_VlBase_Complementar.Text, "Standard")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the header alignment by column name. A name missing from the grid throws, and
    ''' Trata_Erros reports it.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            With dgv_Detalhamento
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("AL_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_BASE_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' With AutoGenerateColumns off, later DataSource assignments in
                ' Carrega_Grid_Parcelas bind to the existing columns instead of adding one for
                ' every view column.
                .AutoGenerateColumns = False

            End With
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the note's items as 1..n in the order the recordset returns them, one UPDATE per
    ''' row, matched by the row's old item number. Example: items 1, 3 and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Numero_Parcelas()
        Try
            Dim TbItens As New ADODB.Recordset
            Dim S_SQL As String
            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                S_SQL = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_COMPLEMENTARES WHERE (CD_NOTA = " & CLng(ed_Entrada.Text) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, S_SQL)
                S_SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim Contador As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ' The UPDATEs run straight on the connection, while this client-side
                        ' recordset keeps the old CD_ITEM values, which the WHERE clause needs to
                        ' find each row.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_COMPLEMENTARES SET CD_ITEM = " & Contador & " WHERE (CD_NOTA = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        Contador += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbItens = Nothing
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes and releases the three recordsets held by the form, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Complementar_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNFEntradaParcelas.State = 1 Then TbNFEntradaParcelas.Close()
            TbNFEntradaParcelas = Nothing

            If TbNFEntrada_Total.State = 1 Then TbNFEntrada_Total.Close()
            TbNFEntrada_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatch for the shortcuts. The toolbar buttons send these same keys, so changing a
    ''' Cd_ constant changes both routes. Each branch applies only without Shift, and e.Handled
    ''' stays False so the key is not consumed.
    ''' </summary>
    Private Sub frm_Outras_Notas_Complementar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_VlBase_Complementar.Enabled Then txt_VlBase_Complementar.Focus()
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
                ' Focus moves to the base field before Cancelar, so it ends up there whether
                ' Cancelar reloads the entry or clears the form.
                If txt_VlBase_Complementar.Enabled Then txt_VlBase_Complementar.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_COMPLEMENTARES", "SEL_NOTAS_EMITIDAS_COMPLEMENTARES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Outras_Notas_Complementar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opened this form for a given entry (frm_Nome "CHAMOU_CADASTRO" and a
    ''' positive code), only that entry is loaded, and the header and totals are skipped. Otherwise
    ''' the header and totals are loaded, and for a note with status 2 or 99 entry 1 is shown
    ''' read-only.
    ''' </summary>
    Private Sub frm_Outras_Notas_Complementar_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Parcelas()
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
                Call Localizar()
            End If
            Me.WindowState = FormWindowState.Maximized
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes. Both recordsets need their connection and client cursor set before any Open.
    ''' Novo(0) is subject to the same New-button and parent-status checks as a user request.
    ''' </summary>
    Private Sub frm_Outras_Notas_Complementar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbNFEntradaParcelas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            With TbNFEntrada_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
            End With

            Call Novo(0)
            Call Alinha_Header()
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_Complementar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes!X_Alterar = True Then
                If btn_Editar.Enabled = False Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, which is the
                    ' YesNoCancel button set. DefaultButton3 makes Cancel the default, and Cancel
                    ' keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, the
                            ' form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' Closing is blocked while any field still shows an error, including after a Yes
                ' whose save stopped at validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its shortcut, named by Busca_Descricao_Tecla and wrapped in
    ''' braces, so the action runs through the KeyDown handler with its permission and state checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    'txt_AlComplementar
    'txt_VlBase_Complementar
    'txt_VlComplementar
    Private Sub txt_AlComplementar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlComplementar.GotFocus
        ' ComFocus receives the hint text shown for this field, and SemFocus runs when the field
        ' loses focus.
        Call ComFocus(Me, txt_AlComplementar, "Alíquota Complementar.", 0)
    End Sub
    Private Sub txt_AlComplementar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlComplementar.KeyPress
        ' The typed character is replaced by the code NumerosD returns for it, given the focused
        ' control's current text, so a rejected key is swapped rather than cancelled.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_AlComplementar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlComplementar.LostFocus
        Call SemFocus(Me, txt_AlComplementar, 1)
    End Sub
    ''' <summary>
    ''' Skipped when the field holds the txt_DescCampo text. Otherwise the fields are formatted, and
    ''' the error mark is cleared only for a rate above zero, so a zero rate keeps any earlier mark.
    ''' </summary>
    Private Sub txt_AlComplementar_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlComplementar.Validating
        Try
            If txt_AlComplementar.Text <> txt_DescCampo Then
                Call Formata_Campos()
                If CDbl(txt_AlComplementar.Text) > 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_AlComplementar, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlBase_Complementar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Complementar.GotFocus
        Call ComFocus(Me, txt_VlBase_Complementar, "Valor da Base de Cálculo.", 0)
    End Sub
    Private Sub txt_VlBase_Complementar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_Complementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlBase_Complementar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_Complementar.LostFocus
        Call SemFocus(Me, txt_VlBase_Complementar, 1)
    End Sub
    Private Sub txt_VlBase_Complementar_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Complementar.Validating
        Try
            'Se o campo tagueado não estiver vazio 
            If txt_VlBase_Complementar.Text <> txt_DescCampo Then Call Formata_Campos()
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlComplementar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlComplementar.GotFocus
        Call ComFocus(Me, txt_VlComplementar, "Valor Complementar.", 0)
    End Sub
    Private Sub txt_VlComplementar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlComplementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_VlComplementar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlComplementar.LostFocus
        Call SemFocus(Me, txt_VlComplementar, 1)
    End Sub
    Private Sub txt_VlComplementar_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlComplementar.Validating
        Try
            'Se o campo tagueado não estiver vazio 
            If txt_VlComplementar.Text <> txt_DescCampo Then Call Formata_Campos()
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a saved entry, one whose lbl_ID is numeric. frm_Nome
        ' is set to this form's name before the log search opens.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    ''' <summary>
    ''' Loads the double-clicked entry and remembers its row index, so the grid can reselect it
    ''' after later reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Material.")
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' The lookup key opens the materials search, just as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' The material code takes characters through Numeros alone, without the field's current
        ' text as the decimal filter uses.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        'Se o campo tagueado não estiver vazio
        Try
            ' Material is optional. A numeric code must match an active material (X_ATIVO = 1); an
            ' unknown code marks the field and cancels validation so focus stays put. Non-numeric
            ' text clears the description and the error mark.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim TbPesq As New ADODB.Recordset
                Dim S_SQL As String = ""
                With TbPesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    S_SQL = "SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & CLng(txt_Produto.Text) & " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesq, S_SQL)
                    S_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbPesq = Nothing
            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' frm_Nome is set to this form's name before the materials lookup opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Operacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao.GotFocus
        Call ComFocus(Me, txt_Operacao, "Código do Operação.")
    End Sub
    Private Sub txt_Operacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao.LostFocus
        Call SemFocus(Me, txt_Operacao)
    End Sub
    Private Sub txt_Operacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Operacao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Operacao_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Operacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Operacao.Validating
        'Se o campo tagueado não estiver vazio
        Try
            ' A blank operation passes here with its mark cleared, but Gravar still refuses a
            ' non-numeric code. Text equal to txt_DescCampo is skipped. Non-numeric text is marked
            ' as missing.
            If Trim(txt_Operacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                lbl_Operacao.Text = ""
                Exit Sub
            ElseIf txt_Operacao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Operacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operação."
                Application.DoEvents()

                Dim TbPesq As New ADODB.Recordset
                Dim S_SQL As String = ""
                With TbPesq
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                    ' Unlike the material lookup, no active flag is checked, so any existing
                    ' operation code is accepted and its description is shown.
                    S_SQL = "SELECT DS_OPERACAO_FISCAL FROM DBO.TBL_OPERACAO_FISCAL WHERE CD_OPERACAO_FISCAL = " & CLng(txt_Operacao.Text)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPesq, S_SQL)
                    S_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Operacao.Text = .Fields("DS_OPERACAO_FISCAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbPesq = Nothing
            Else
                lbl_Operacao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Operacao, "Código da Operação é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Operacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Operacao.Click
        Try
            ' The "_Operacao" suffix gives this lookup a different frm_Nome value from the
            ' material lookup, which shares the same variable. It opens the generic three-column
            ' search form.
            frm_Nome = Me.Name & "_Operacao"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices")
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Complementares")
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS)
    End Sub
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter asks whether to save, with No as the default button. Only Control alone as the
        ' modifier skips the prompt, so Ctrl+Enter does not trigger a save.
        If e.Modifiers <> Keys.Control AndAlso e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If
    End Sub
End Class
