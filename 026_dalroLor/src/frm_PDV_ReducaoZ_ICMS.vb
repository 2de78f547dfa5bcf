' Edits the rate lines (rate, base value, tax value, printer index) of the record currently open
' in frm_PDV_ReducaoZ, whose lbl_Cod supplies CD_LANCAMENTO for every query here. Load reads the
' permission row, binds the two item recordsets to CnBanco, reads the printer serial number and
' calls Novo(0). Shown then fills the header and the grid. Toolbar buttons only send their mapped
' key, so every action runs through the form's KeyDown handler into Novo, Gravar, Alterar,
' Excluir, Cancelar or Relatorio. Controla_Botoes sets the fields and buttons from the permission
' flags, and its view mode also writes the change log by comparing screen snapshots.
' Codigo_Pesquisado is the shared hand-off: callers set it to a CD_ITEM, and Localizar uses it and
' resets it to 0.
Imports System.ComponentModel

Public Class frm_PDV_ReducaoZ_ICMS
    ''' <summary>
    ''' Item recordset shared by Gravar and Localizar. Localizar reopens it on the selected row, and
    ''' Gravar then writes through it, so an edit updates the row Localizar last loaded. Novo(2)
    ''' closes it so the next save reopens it on an empty query.
    ''' </summary>
    Dim TbSolicitacaoItens As New ADODB.Recordset
    ''' <summary>
    ''' Count query for the parent record. It is opened on first use in Carrega_Totais_Itens and
    ''' only requeried after that.
    ''' </summary>
    Dim TbSolicitacao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled at Load. Its X_INCLUIR, X_ALTERAR
    ''' and X_EXCLUIR flags drive Controla_Botoes, Relatorio and FormClosing, so it must be open
    ''' before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to highlight after a reload. A double-click sets it and a delete lowers it by
    ''' one.
    ''' </summary>
    Dim Linha_Atual As Integer

    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Serial number of the printer chosen on frm_PDV_ReducaoZ. It is read once at Load and written
    ''' into NR_SERIE on every save.
    ''' </summary>
    Dim Nr_Serie As String = ""

    ''' <summary>
    ''' Screen snapshots used by Controla_Botoes(4) to log changes: Anterior holds the values last
    ''' shown and Atual the values just read. A one-element array is the reset state and means there
    ''' is no baseline yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
#Region "Configuração Form"
    ''' <summary>
    ''' Opens the permission row for this form name and user code into TbPermissoes. It adds a
    ''' read-only suffix to the title when the insert, delete and alter flags are all false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            Dim Sql As String
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty

                ' With all three flags false the user can only view, and the title shows that.
                If (.Fields("X_INCLUIR").Value = False) And (.Fields("X_EXCLUIR").Value = False) And (.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = (Me.Text & (" - SOMENTE LEITURA"))
                End If
            End With
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons from the image list on frm_Principal by fixed position, so
    ''' reordering that list changes which icon each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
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
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
#End Region

#Region "Controle do Formulário e Dados"
    ''' <summary>
    ''' Sets the field and button state for a mode: 1 = new blank record, 3 = editing a loaded
    ''' record, 4 = viewing a saved record. Habilita_Campo(1, Me) is paired with enabling Salvar and
    ''' Habilita_Campo(2, Me) with disabling it. A user with none of the insert, alter or delete
    ''' flags gets the read-only layout in every mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only branch: the mode argument is ignored, and no snapshot or log step runs.
            If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New record: saving needs X_INCLUIR. Excluir is enabled with it, because
                    ' Excluir on an unsaved record asks to abandon the entry rather than delete.
                    Case 1
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots go back to one element, so the first mode 4 call after a
                        ' new record only takes a baseline and does not log a difference against
                        ' the previously shown record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
                        Call Formata_Campos()
                        ' ed_Reducao must be refilled here because Gravar, the grid and the count
                        ' query all read the parent code from it.
                        Call Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode: changes apply only with X_ALTERAR. Without it the buttons stay as
                    ' they were, and since Alterar is guarded by Editar, this case is reached only
                    ' when Editar was enabled.
                    Case 3
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                        End If
                    ' View mode: fields are locked, Novo and Editar follow the permission flags,
                    ' and the screen is compared with the previous snapshot.
                    Case 4

                        Call Habilita_Campo(2, Me)
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        Me.btn_Salvar.Enabled = False
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        'Carrega Vetor com os Dados já Gravados
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Logs only when a baseline exists. Example: view item 2, press Editar,
                        ' change the rate and save. Gravar calls Localizar, which ends here with
                        ' Anterior still holding the first view, so the rate change is logged
                        ' against lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The values now shown become the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the record is saved before printing. An unsaved record is saved first, and
    ''' printing stops if that yields no ID. A saved record still in edit mode (Editar disabled)
    ''' prompts to save, but only for users with X_ALTERAR.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                    If (btn_Editar.Enabled = False) Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The print settings form is opened before the filter is put in the shared
            ' Ds_Formula_Relatorio and Centra_Relatorio is called. A non-numeric ed_Reducao makes
            ' CLng throw, and the catch reports it.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = ("{SEL_COMPRAS_SOLICITACAO.CD_LANCAMENTO} = " & CLng(ed_Reducao.Text))
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Guarded by Editar's state, which Controla_Botoes(4) enables only with X_ALTERAR, so the
    ''' shortcut key cannot start an edit the button would not allow.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' For a saved record, edits are discarded by reloading the row from the database through
    ''' Localizar. For an unsaved one, the screen is cleared and put back in new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado and then zeroes it, so it has to be set right
                ' before each call.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shown item of the current parent and renumbers the remaining items. For an
    ''' unsaved record it only asks whether to abandon the entry. Both paths then refresh totals and
    ''' grid and start a new blank record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If (btn_Excluir.Enabled = False) Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Item : " & txt_Aliquota.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)

                ' The row is identified by parent code plus item number, not by lbl_ID. CLng
                ' throws if either box is not numeric, and nothing is deleted in that case.
                Call Deleta_Dados("TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", ("(CD_LANCAMENTO = " & CLng(ed_Reducao.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")"))

                ' Moves the remembered grid row up by one to follow the removed row. A result of 0
                ' or less leaves the default first-row selection in Carrega_Grid_Itens.
                Linha_Atual = (Linha_Atual - 1)
                ' Closes the gap in numbering: deleting item 2 of items 1, 2, 3 leaves 1, 3, which
                ' Atualiza_Item rewrites as 1, 2.
                Call Atualiza_Item()
            Else
                If (MsgBox(("Cancelar Cadastro?"), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo) Then Exit Sub
            End If
            Call Carrega_Totais_Itens()
            ' Novo(2) skips the save prompt and closes TbSolicitacaoItens, so the next Gravar
            ' reopens it on an empty query instead of updating the deleted row.
            Call Novo(2)
            If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Validates the screen, then writes through TbSolicitacaoItens: an insert when lbl_ID is not
    ''' numeric, otherwise an update of the row Localizar loaded. Afterwards it reloads the row,
    ''' refreshes totals and grid, and stores a checksum over the parent's items.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Salvar's state reflects both the permission and the mode, so the save key does
            ' nothing while a saved record is only being viewed.
            If (btn_Salvar.Enabled = False) Then Exit Sub
            ' Sends TAB to move focus off the current box, so its Validating and LostFocus
            ' handlers can run before the values are read.
            Call SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Any message still set on the shared ErrorProvider for this form blocks the save, and
            ' focus goes to the field in error.
            If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim Sql As String
            With TbSolicitacaoItens
                ' When no row is loaded, the recordset is opened on a CD_LANCAMENTO = 0 query only
                ' to give AddNew a target. When Localizar left it open, the same row is updated in
                ' place.
                If (.State = ADODB.ObjectStateEnum.adStateClosed) Then
                    Sql = "SELECT * FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS WHERE (CD_LANCAMENTO = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty
                End If

                ' New item: CD_USUARIO is set only on insert, while CD_USUARIOAT below is
                ' refreshed on every save. The item number is taken from Busca_MaxItem over the
                ' rows of the parent shown in frm_PDV_ReducaoZ.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    'Busca Sequencia de Itens----------------------------------------------------------------------------------------
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", "CD_LANCAMENTO = " & frm_PDV_ReducaoZ.lbl_Cod.Text)
                    '----------------------------------------------------------------------------------------------------------------
                End If

                ' Text boxes are assigned directly and ADO converts them. The three amounts go
                ' through CDbl, which relies on Formata_Campos having already replaced non-numeric
                ' text with 0 (an empty rate becomes 0.00, then 0).
                .Fields("CD_LANCAMENTO").Value = ed_Reducao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_ALIQUOTA").Value = CDbl(txt_Aliquota.Text)
                .Fields("VL_BASE_ICMS").Value = CDbl(txt_VlBase_ICMS.Text)
                .Fields("VL_ICMS").Value = CDbl(txt_VlICMS.Text)
                .Fields("NR_SERIE").Value = Nr_Serie
                .Fields("NR_INDICE_ECF").Value = cmb_Indice_Aliquota.Text
                ' The update time comes from the database server through
                ' Busca_DataHora_Servidor(4), not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = (Busca_DataHora_Servidor(4))

                ' On any exception from here up, the catch cancels the pending change so the
                ' recordset is not left mid-edit.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'SELECIONA ULTIMO REGISTRO GRAVADO--------------------------------------------------------------------------------------
            If IsNumeric(lbl_ID.Text) = False Then
                ' After an insert, the new identity becomes lbl_ID, so later saves of this screen
                ' take the update path.
                lbl_ID.Text = Busca_Identity("TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                ' Both paths reload the row, so the screen shows the view's joined fields such as
                ' login names and dates, and Controla_Botoes(4) logs the change.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If
            '-----------------------------------------------------------------------------------------------------------------------
            Call Carrega_Totais_Itens()
            ' When the X_Novo_Registro_Item option is on, the New key is sent so the form moves
            ' straight to another blank item.
            If (X_Novo_Registro_Item) Then Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            ' A checksum is stored over all items of the parent after every save. Atualiza_Item
            ' does the same after renumbering.
            Call GravarMD5(String.Format("CD_LANCAMENTO = {0}", frm_PDV_ReducaoZ.lbl_Cod.Text), "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", "")
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 is adStateOpen. The pending edit is cancelled only when there is a current
            ' row to cancel.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item numbered Codigo_Pesquisado of the current parent into the fields, then
    ''' refreshes header, grid and totals and switches to view mode. A value of 0 means there is
    ''' nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Sql As String

            With TbSolicitacaoItens
                ' Closing first makes the recordset point at the found row, so a following Gravar
                ' updates that row.
                If (.State = ADODB.ObjectStateEnum.adStateOpen) Then .Close()
                Sql = "SELECT * FROM DBO.SEL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS WHERE (CD_LANCAMENTO = " & frm_PDV_ReducaoZ.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Reset right after the query, so a later call without a new key exits at the top.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' No match still switches to view mode, so the buttons agree with the cleared
                ' screen.
                If (.RecordCount <= 0) Then
                    Call Controla_Botoes(4)
                    Exit Sub
                End If

                ' Each box is copied only when the column holds a valid value, so a NULL column
                ' leaves the box as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("NR_ALIQUOTA").Value) Then txt_Aliquota.Text = .Fields("NR_ALIQUOTA").Value
                If IsNumeric(.Fields("VL_BASE_ICMS").Value) Then txt_VlBase_ICMS.Text = .Fields("VL_BASE_ICMS").Value
                If IsNumeric(.Fields("VL_ICMS").Value) Then txt_VlICMS.Text = .Fields("VL_ICMS").Value

                If Not IsDBNull(.Fields("NR_INDICE_ECF").Value) Then cmb_Indice_Aliquota.Text = .Fields("NR_INDICE_ECF").Value


                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With
            ' Header, grid and totals are refreshed before mode 4 so the change-log snapshot reads
            ' the final screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 comes from the New key and from Load, and it offers to save an unfinished record
    ''' first. Comando 2 comes from Excluir and closes the item recordset. Any other value does
    ''' neither.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Editar disabled means the screen is in new or edit mode, which is how this form
                ' tells that a record may be unsaved.
                If (btn_Editar.Enabled = False) Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If

            ' Closing forces Gravar to open a fresh empty query, so the next save inserts instead
            ' of updating the row just deleted.
            If (Comando = 2) Then
                If (TbSolicitacaoItens.State = ADODB.ObjectStateEnum.adStateOpen) Then
                    TbSolicitacaoItens.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
#End Region

#Region "Dados Tabela"
    ''' <summary>
    ''' Copies the parent code, movement date and user from frm_PDV_ReducaoZ. That form must stay
    ''' loaded because every query here reads its lbl_Cod. CDate throws on a non-date, and the catch
    ''' reports it.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Me.ed_Reducao.Text = frm_PDV_ReducaoZ.lbl_Cod.Text

            ' The date is reformatted as day/month/year whatever format the parent box used.
            ed_DtMovimento.Text = Format(CDate(frm_PDV_ReducaoZ.txt_DtMovimento.Text), "dd/MM/yyyy")
            ed_Usuario.Text = frm_PDV_ReducaoZ.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the count query only while Source is still empty and just requeries it afterwards, so
    ''' the count stays tied to the parent code present on the first call. It then reloads the grid.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()
            If (TbSolicitacao_Total.Source = "") Then
                Dim Sql As String
                With TbSolicitacao_Total
                    If (.State = ADODB.ObjectStateEnum.adStateOpen) Then .Close()
                    Sql = "SELECT ISNULL(COUNT(*), 0) AS NR_QUANTIDADE FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS WHERE (CD_LANCAMENTO = " & CLng(ed_Reducao.Text) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbSolicitacao_Total, Sql)
                    Sql = String.Empty
                End With
            End If
            ' Requery rereads the count after inserts, deletes and renumbering.
            TbSolicitacao_Total.Requery()
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalises the rate and the two amounts: non-numeric text becomes 0, then Format "Standard"
    ''' gives two decimals with group separators in the current culture. For example, 1234.5 shows
    ''' as 1,234.50 under an English culture. Running it twice gives the same text, so it is called
    ''' freely.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Gravar's CDbl depends on these defaults, since an empty or invalid box would
            ' otherwise throw there.
            If IsNumeric(txt_Aliquota.Text) = False Then txt_Aliquota.Text = 0
            If IsNumeric(txt_VlBase_ICMS.Text) = False Then txt_VlBase_ICMS.Text = 0
            If IsNumeric(txt_VlICMS.Text) = False Then txt_VlICMS.Text = 0

            txt_Aliquota.Text = Format(txt_Aliquota.Text, "Standard")
            txt_VlBase_ICMS.Text = Format(txt_VlBase_ICMS.Text, "Standard")
            txt_VlICMS.Text = Format(txt_VlICMS.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid from the item view for the current parent, ordered by CD_ITEM, using a new
    ''' DataSet and BindingSource on every call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds As New DataSet
            Dim Bs As New BindingSource

            Dim Select_Sql As String = "SELECT * FROM DBO.SEL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS WHERE (CD_LANCAMENTO = " & CLng(ed_Reducao.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa must name the table SEL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS, or the
            ' DataMember lookup below fails.
            Call Set_Data_Pesquisa(Select_Sql, Ds, "SEL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", 0)

            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS").TableName
            dgv_Detalhamento.DataSource = Bs

            If (dgv_Detalhamento.RowCount = 0) Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' After binding, row 0 is selected. A positive Linha_Atual moves the highlight to
                ' the remembered row.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            Dim Sql As String = String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the parent's items as 1..n in their current CD_ITEM order, with one UPDATE per row
    ''' through CnBanco. Example: items 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItem As New ADODB.Recordset
            Dim Sql As String
            Dim Cd_Lancamento As Long = CLng(Me.ed_Reducao.Text)
            With TbItem
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                'Seleciona Última Linha----------------------------------------------------------------------------------------
                Sql = "SELECT * FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ") ORDER BY CD_ITEM"
                ' A client-side cursor keeps the old numbers read here unchanged while the UPDATEs
                ' run against the table.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItem, Sql)
                Sql = String.Empty
                '--------------------------------------------------------------------------------------------------------------

                Dim i As Integer

                If .RecordCount > 0 Then
                    i = 1
                    .MoveFirst()

                    Do While (.EOF = False)
                        ' Rows are walked in ascending order and each new number is at most the
                        ' old one. Lower numbers are already rewritten, so no UPDATE lands on a
                        ' number still held by another row.
                        CnBanco.Execute("UPDATE DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS SET CD_ITEM = " & i & " WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        i += 1
                        .MoveNext()
                    Loop
                    ' Runs only when rows remain. An empty parent gets no checksum refresh.
                    Call GravarMD5(String.Format("(CD_LANCAMENTO = {0})", Cd_Lancamento), "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", "")
                End If
                .Close()
                TbItem = Nothing
            End With
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Aligns the first four column headers by position, so the grid's designed column order
    ''' matters. Turning AutoGenerateColumns off keeps the later bind from adding the view's other
    ''' columns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Header do Formulário"
    ''' <summary>
    ''' Closes the three recordsets if they are open and drops them before Libera_Form, so no cursor
    ''' stays open on CnBanco.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ICMS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If (TbSolicitacaoItens.State = ADODB.ObjectStateEnum.adStateOpen) Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing

            If (TbSolicitacao_Total.State = ADODB.ObjectStateEnum.adStateOpen) Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing

            If (TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen) Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher: every toolbar button sends its key here, so a click and a shortcut
    ''' follow the same path. Key codes come from the shared Cd_* settings, and Shift must be up.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ICMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Cd_Novo) And (e.Shift = False) Then
                e.Handled = False
                If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
                Call Novo(0)
            ElseIf (e.KeyCode = Cd_Salvar) And (e.Shift = False) Then
                e.Handled = False
                Call Gravar(0)
            ElseIf (e.KeyCode = Cd_Imprimir) And (e.Shift = False) Then
                e.Handled = False
                Call Relatorio()
            ElseIf (e.KeyCode = Cd_Editar) And (e.Shift = False) Then
                e.Handled = False
                Call Alterar()
            ElseIf (e.KeyCode = Cd_Excluir) And (e.Shift = False) Then
                e.Handled = False
                Call Excluir()
            ElseIf (e.KeyCode = Cd_Cancelar) And (e.Shift = False) Then
                e.Handled = False
                If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
                Call Cancelar()
            ElseIf (e.KeyCode = Cd_InfoTab) And (e.Shift = False) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS", "SEL_PDV_REDUCAO_Z_ALIQUOTAS_ICMS")
            ElseIf (e.KeyCode = Cd_Sair) And (e.Shift = False) Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key typed on the form.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' When another screen opens this form with CHAMOU_CADASTRO and a pending Codigo_Pesquisado, it
    ''' goes straight to that item; Localizar loads header, grid and totals itself. This path
    ''' returns before the maximise step.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ICMS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If (frm_Nome = "CHAMOU_CADASTRO") AndAlso (Codigo_Pesquisado > 0) Then
                Call Alinha_Header()
                Call Localizar()
                Exit Sub
            End If
            ' The headers are aligned before the first bind, so AutoGenerateColumns is already off
            ' when the grid is filled.
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters: permissions are loaded first because Novo(0) at the end reaches
    ''' Controla_Botoes, which reads TbPermissoes fields.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ICMS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Binding the connection and client cursor here lets Gravar and Localizar call .Open
            ' with only a query.
            With TbSolicitacaoItens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'Pega o Número de Série da Máquina
            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Série."
            Application.DoEvents()
            ' The printer code on the parent form selects the row in TBL_PDV_IMPRESSORAS.
            Nr_Serie = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_SERIE", "TBL_PDV_IMPRESSORAS", "CD_IMPRESSORA = " & frm_PDV_ReducaoZ.txt_Impressora.Text, "", "")

            ' Starts in new-record mode, so the first thing the user sees is a blank item.
            Call Novo(0)
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Applies only to users with X_ALTERAR. An unsaved screen asks Yes/No/Cancel with Cancel as
    ''' default: Yes saves, No discards, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ICMS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If (btn_Editar.Enabled = False) Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & _
                    "Salvar Registro?", MsgBoxStyle.YesNoCancel _
                    + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, _
                    My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the whole MDI parent is closing, the form is disposed at once.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then MyBase.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After Yes or No, the close is still blocked while the ErrorProvider shows errors
                ' for this form. For example, a save that failed validation leaves the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Header dos Botões"
    ''' <summary>
    ''' Each button only sends its mapped key, so KeyDown does the work. Busca_Descricao_Tecla turns
    ''' the key code into its SendKeys name.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Header dos Campos"
    ''' <summary>
    ''' ComFocus shows the hint text while a box has focus, and SemFocus is paired with it on
    ''' LostFocus for each of the three boxes.
    ''' </summary>
    Private Sub txt_Aliquota_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota.GotFocus
        Call ComFocus(Me, txt_Aliquota, "Informa a Alíquota.", 0)
    End Sub
    Private Sub txt_Aliquota_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Aliquota.LostFocus
        Call SemFocus(Me, txt_Aliquota, 1)
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota.KeyPress
        ' NumerosD gets the key code and the box's current text and returns the character to keep,
        ' which replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Aliquota_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota.Validating
        Try
            ' Skips formatting while the box holds the shared txt_DescCampo text.
            If txt_Aliquota.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlBase_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_ICMS.GotFocus
        Call ComFocus(Me, txt_VlBase_ICMS, "Valor da Base do ICMS.", 0)
    End Sub
    Private Sub txt_VlBase_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlBase_ICMS.LostFocus
        Call SemFocus(Me, txt_VlBase_ICMS, 1)
    End Sub
    Private Sub txt_VlBase_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlBase_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_ICMS.Validating
        Try
            If txt_VlBase_ICMS.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlCIMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlICMS.GotFocus
        Call ComFocus(Me, txt_VlICMS, "Valor do ICMS.", 0)
    End Sub
    Private Sub txt_VlCIMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlICMS.LostFocus
        Call SemFocus(Me, txt_VlICMS, 1)
    End Sub
    Private Sub txt_VlCIMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlICMS.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    ''' <summary>
    ''' Enter in the last box formats the values and offers to save. Gravar still runs its own
    ''' checks.
    ''' </summary>
    Private Sub txt_VlCIMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlICMS.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Call Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
        End If
    End Sub
    Private Sub txt_VlICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlICMS.Validating
        Try
            If txt_VlICMS.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Header do Grid"
    ''' <summary>
    ''' Loads the clicked row's item and remembers its index so the reload keeps it highlighted.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The grid must contain a CD_ITEM column, or this lookup throws and the catch reports
            ' it.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Trata_Erros((Ex.Message & (vbCrLf & ("Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name))), Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Header Logs do Sistema"
    ''' <summary>
    ''' Needs a saved ID. The shared frm_Nome carries this form's name into frm_PesqLog_Alteracoes.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region


End Class
