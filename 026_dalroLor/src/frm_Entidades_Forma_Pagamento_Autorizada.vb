''' <summary>
''' Maintains the list of payment methods authorised for one entity, stored in
''' TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS with a per-entity sequential CD_ITEM. The entity is a
''' client or a salesperson, depending on which form opened this one. The main toolbar buttons only
''' simulate shortcut keys, so those actions all pass through the form's KeyDown handler into Novo,
''' Gravar, Alterar, Excluir, Cancelar or Relatorio. Controla_Botoes applies the user's permissions,
''' read into TbPermissoes at load, to decide which fields and buttons are live in entry (1), edit
''' (3) and view (4) modes. Gravar writes through the shared TbEntidades_Dependentes recordset and
''' then calls Localizar, which reloads the row, refreshes the header and grid and returns to view
''' mode, where the screen snapshot feeds the change history. Single and linked deletions renumber
''' the remaining items so CD_ITEM stays 1..N, which the grid row selection depends on.
''' </summary>
Public Class frm_Entidades_Forma_Pagamento_Autorizada

    ''' <summary>
    ''' Holds the record being saved or viewed. Gravar and Localizar both reuse it, so whether it is
    ''' open and what row it holds decide whether Gravar inserts or updates.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user. Controla_Botoes, Relatorio, FormClosing
    ''' and the delete handlers read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it must be
    ''' loaded before any of them run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Private Linha_Atual As Integer

    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    Private frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots used for the change history. A length of 1 marks "no previous snapshot",
    ''' which mode 1 of Controla_Botoes resets them to.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Loads the permission row for this form and user and marks the title read-only when insert,
    ''' delete and alter are all false. It assigns no return value, so the Byte result is 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            TbPermissoes.ActiveConnection = CnBanco
            TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Dim SQlStr As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQlStr)
            SQlStr = String.Empty
            ' Read-only means all three flags are False; any single granted flag keeps the title
            ' unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - " & "SOMENTE LEITURA"
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed index; an index
    ''' outside the list throws, and the handler reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central switch for field and button state. Comando 1 prepares a blank entry, 3 unlocks the
    ''' loaded record for editing, and 4 shows a saved record read-only and logs its changes. Any
    ''' other value changes nothing beyond the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With no insert, delete or alter permission, the requested mode is ignored and the
            ' form stays locked.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' In entry mode the Delete button doubles as "cancel this entry": Excluir
                    ' treats a record without a numeric ID as unsaved and only asks to discard it.
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means the first view after this entry is saved
                        ' is not compared against the previous record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If txt_FrPagto.Enabled = True Then
                            txt_FrPagto.Focus()
                        End If
                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alter permission nothing is unlocked, so the buttons keep their
                        ' view-mode state.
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
                    Case 4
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
                        ' Change logging works in pairs. For example, after Novo both arrays have
                        ' length 1, so the first Localizar after saving only stores the snapshot.
                        ' After the user edits and saves again, the next Localizar finds the
                        ' earlier snapshot and writes both to the history keyed by lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' Array assignment shares the reference, so the current snapshot becomes
                        ' the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the authorised payment methods of the current entity. It first makes sure the record
    ''' on screen is saved, because the report reads from the database.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' A record never saved gets one forced save attempt; if the ID is still not numeric
            ' (validation failed or Save disabled), no report is produced.
            If Not IsNumeric(Me.lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(Me.lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the form is in entry or edit mode, so unsaved
                    ' changes may exist and the user is asked whether to save them.
                    If Btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Report selection formula: every row of this entity, not only the record on screen.
            Ds_Formula_Relatorio = "" & "{SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS.CD_ENTIDADE} = " & ed_Entidade.Text & ""
            Call Centra_Relatorio("rel_Entidades_FrPagto_Autorizadas.lay", "DADOS FR. PAGTOS. AUTORIZADAS.", "Relatório de Fr. Pagtos. Autorizadas", Nothing, "", 0)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Checking the button keeps the keyboard shortcut bound by the same permission and
            ' mode rules as the button itself.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Call Controla_Botoes(3)
            If txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards pending changes. A saved record is reloaded from the database; an unsaved one is
    ''' cleared and entry mode restarts.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved record on screen, or abandons an unsaved entry, and then returns to a
    ''' blank entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(Me.lbl_ID.Text) Then
                ' DefaultButton2 makes "No" the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Forma de Pagamento Vinculada : " & Me.txt_FrPagto.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Call Loading_Inicia(False)
                ' Rows are identified by entity plus item number, not by CD_ID, so CD_ITEM must be
                ' unique within an entity, which Atualiza_Item maintains.
                Call Deleta_Dados("TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ")" & " AND " & "(CD_ITEM = " & Val(ed_Item.Text) & ")")
                Linha_Atual += -1
                ' Closes the gap left by the deleted item. For example, items 1,2,3,4 with item 2
                ' deleted become 1,2,3.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Call Carrega_Totais_Itens()
            ' Mode 2 closes the shared recordset so the next save opens an empty one instead of
            ' updating the deleted row.
            Call Novo(2)
            If txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the payment code, then inserts a new row or updates the open one, and finally
    ''' reloads it through Localizar. Relatorio, Novo and FormClosing call it as well, so it returns
    ''' early when Save is disabled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Simulates Tab to move focus off the current field, so the field's leave and
            ' validation handlers get their turn.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' A non-numeric code is flagged here as well, because Validating may never have run on
            ' a field the user did not enter.
            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Any error icon left on the form, from this check or from earlier field validation,
            ' blocks the save and moves focus to the first flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Sqlstr As String = ""
            With TbEntidades_Dependentes
                ' The shared recordset has three states. If it is closed, an empty row set (CD_ID
                ' = 0) is opened to add into. If it is open but the screen holds a new entry, it
                ' is reopened empty so the previous record is not overwritten. If it is open with
                ' a numeric ID, the row loaded by Localizar is updated in place.
                If .State = 0 Then
                    Sqlstr = "SELECT * FROM DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ID = 0)"
                    .Open(Sqlstr, , 2, 2)
                    Sqlstr = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    Sqlstr = "SELECT * FROM DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ID = 0)"
                    .Open(Sqlstr, , 2, 2)
                    Sqlstr = String.Empty
                End If
                If Not IsNumeric(lbl_ID.Text) Then
                    ' Only new rows get the creating user and a fresh item number; on updates
                    ' CD_ITEM keeps the value shown in ed_Item.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' Next item number within this entity only, so numbering restarts for each
                    ' entity.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "CD_ENTIDADE = " & Val(ed_Entidade.Text))
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Flags rows created from the salesperson form so they can be told apart from
                ' client rows.
                If frm_Detalhamento = "frm_Vendedor" Then
                    Tbentidades_dependentes.Fields("X_VENDEDOR").Value = 1
                Else
                    Tbentidades_dependentes.Fields("X_VENDEDOR").Value = 0
                End If
                .Update()
            End With
            ' INSERE FORMAS DE PAGAMENTO VINCULADAS
            Insere_Formas_Pagamento_Vinculadas(txt_FrPagto.Text, ed_Entidade.Text)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_ID.Text) Then
                ' A new row's CD_ID is read from the recordset after Update and then used to
                ' reload the record, which also refreshes names and dates from the view.
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If
            ' Optional chaining: the New shortcut key is simulated so a further entry starts
            ' straight after saving.
            If X_Novo_Registro_Item = True Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            ' Only a recordset that is open and positioned on a row has a pending edit to cancel;
            ' calling CancelUpdate otherwise would raise a second error inside the handler.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose CD_ID is in the shared Codigo_Pesquisado, fills the fields, refreshes
    ''' the header and grid, and switches to view mode. A value of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Dim Sqlstr As String
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            ' Clears the controls first, so any field whose database value fails the checks below
            ' stays blank instead of showing the previous record.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbEntidades_Dependentes
                If .State = 1 Then
                    .Close()
                End If
                Sqlstr = "SELECT * FROM DBO.SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                ' Reads from the SEL_ view, which adds user logins and the payment method
                ' description to the table columns.
                .Open(Sqlstr, , 2, 2)
                ' Resetting the shared code stops a later call from reloading this record by
                ' accident.
                Codigo_Pesquisado = 0
                Sqlstr = String.Empty
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
            End With
            If Me.ActiveControl IsNot Nothing Then
                ' Stores the active control's text in txt_DescCampo before the controls are
                ' refreshed below.
                txt_DescCampo = Me.ActiveControl.Text
            End If
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Entering view mode last also records the change-history snapshot of the values just
            ' loaded.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank entry. Comando 0 is a user request and honours the New button and unsaved
    ''' changes; Comando 2 follows a deletion and closes the shared recordset; any other value just
    ''' resets.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' As in Relatorio, a disabled Edit button means entry or edit mode, so the user
                ' may save pending work first.
                If Btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then
                    TbEntidades_Dependentes.Close()
                End If
            End If
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the entity code, name and CNPJ from the form that opened this one. With any other
    ''' caller name the header is left unchanged, and the grid query then filters on whatever
    ''' ed_Entidade holds.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            Select Case frm_Detalhamento
                Case "frm_Clientes"
                    ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text
                Case "frm_Vendedor"
                    ' For salespeople the entity caption is renamed; client mode keeps the
                    ' designer caption.
                    lab_Entidade.Text = "Vendedor"
                    ed_Entidade.Text = frm_Vendedor.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Vendedor.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Vendedor.txt_NrCNPJ.Text
            End Select
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid of this entity's items and reapplies field formatting.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the status text; no field formatting happens here.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to every authorised payment method of the current entity in CD_ITEM order,
    ''' then highlights the row of the item on screen.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DsItens As New DataSet
            Dim BsItens As New BindingSource
            ' Val turns a blank or non-numeric entity into 0, so the query stays valid and returns
            ' no rows in that case.
            Dim X As String = "" & "SELECT * FROM DBO.SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(X, DsItens, "SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", 0)
            BsItens.DataSource = DsItens
            BsItens.DataMember = DsItens.Tables("SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS").TableName
            dgv_Detalhamento.DataSource = BsItens
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Row selection assumes item numbers run 1..N in grid order. For example, with 3
                ' rows, item 2 selects row index 1, and item 5 selects the last row (index 2).
                If IsNumeric(ed_Item.Text) Then
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If
            Call Loading_Fim(False)
            X = String.Empty
            st_Status.Text = "Pronto."
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entity's items to 1..N in their current order after deletions. For example,
    ''' items 1,2,4,5 become 1,2,3,4.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim TbTmp As New ADODB.Recordset
        Dim Sqlstr As String
        Dim I As Integer
        Try
            With TbTmp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sqlstr = "SELECT * FROM DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTmp, Sqlstr)
                Sqlstr = String.Empty
                If .RecordCount > 0 Then
                    I = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ' Rows are visited in ascending order and each new number is no greater
                        ' than the old one, so every UPDATE renames an item to a number already
                        ' freed by a deletion or by an earlier step.
                        CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS SET CD_ITEM = " & I & " WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            TbTmp = Nothing
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the first column header and disables automatic column generation, so the grid keeps
    ''' only its designer columns when rebound.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'Alinha coluna ID do grid ao centro
            dgv_Detalhamento.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the number of decimal places for unit values from the current branch's settings.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim TbFilial As New ADODB.Recordset
            Dim Sqlstr As String
            With TbFilial
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sqlstr = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Sqlstr)
                Sqlstr = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        ' A non-numeric setting falls back to 2 decimals; with no branch row at
                        ' all the field keeps its default of 0.
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
            End With
            TbFilial = Nothing
        Catch erro As Exception
            Call Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the three form-level recordsets, if open, before releasing them and handing the form
    ''' to Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Forma_Pagamento_Autorizada_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = 1 Then
                TbEntidades_Dependentes.Close()
            End If
            TbEntidades_Dependentes = Nothing
            If TbEntidades.State = 1 Then
                TbEntidades.Close()
            End If
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatch point for the form's shortcut keys; the toolbar buttons send these same
    ''' keys. Each key is acted on only when Shift is not held.
    ''' </summary>
    Private Sub frm_Entidades_Forma_Pagamento_Autorizada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Leaving Handled false lets the key continue through normal processing after the
                ' action runs.
                e.Handled = vbFalse
                Call Novo(0)
                If txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = vbFalse
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = vbFalse
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = vbFalse
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = vbFalse
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = vbFalse
                ' Focus moves to the code field before Cancelar, which lets the field that was
                ' being edited lose focus first.
                If txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = vbFalse
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "SEL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = vbFalse
                Me.Close()
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Hands every key press to Enter_Tab along with this form.
    ''' </summary>
    Private Sub frm_Entidades_Forma_Pagamento_Autorizada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen asked to show a specific record, that record is loaded right away and
    ''' the window is not maximised.
    ''' </summary>
    Private Sub frm_Entidades_Forma_Pagamento_Autorizada_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    'Se foi cadastrado um registro novo, vai direto para ele depois de gravado!
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            Me.WindowState = FormWindowState.Maximized
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions are loaded before Novo(0) reaches Controla_Botoes, which
    ''' reads them. The caller name is captured before the header is loaded from that caller. The
    ''' recordset connections are set before any query runs.
    ''' </summary>
    Private Sub frm_Entidades_Forma_Pagamento_Autorizada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            ' Captured once, because Variaveis.frm_Nome is shared and is overwritten later by the
            ' lookup and history buttons.
            frm_Detalhamento = Variaveis.frm_Nome
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)
            TbEntidades_Dependentes.ActiveConnection = CnBanco
            TbEntidades_Dependentes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            TbEntidades.ActiveConnection = CnBanco
            TbEntidades.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)
            ' System-wide switch read at load; when true, payment code validation uses the
            ' branch-filtered query.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prompts to save when the form is closed during entry or editing, and blocks closing while
    ''' validation errors remain.
    ''' </summary>
    Private Sub frm_Entidades_Forma_Pagamento_Autorizada_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Edit button again marks entry or edit mode with possibly unsaved
                ' data.
                If Btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and returns before the error check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the parent MDI window is closing, the form is disposed
                                ' directly after the user declines to save.
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Any error icon still on the form cancels the close, including right after a save
                ' attempt that failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Like the other toolbar buttons, this one only sends the configured shortcut key, so KeyDown
    ''' applies the same rules as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured help key; KeyDown has no branch for it.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked item and remembers its grid row index.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            ' The CD_ID cell must exist in the grid columns for the lookup to succeed.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change log search only for a saved record. The form name is placed in the shared
    ''' variable so the search form knows whose history to show.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ' Focus handlers pass this field and its hint text to the shared helpers.
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The lookup key opens the same payment method search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Converts the typed character to its numeric code and back, which yields the same
        ' character.
        e.KeyChar = Convert.ToChar(Convert.ToInt32(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Checks the typed payment code against active payment methods and shows its description. The
    ''' error icon it sets or clears is what Gravar's Verifica_ErrorProvider check later sees.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' An empty code is flagged but not cancelled, so focus can still leave the field.
            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
            Else
                If IsNumeric(txt_FrPagto.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    Application.DoEvents()
                    Dim TbFormaPagto As New ADODB.Recordset
                    TbFormaPagto.ActiveConnection = CnBanco
                    TbFormaPagto.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Sqlstr As String
                    ' With branch validation on, ValidarFiliaisFormaPagamento builds the query
                    ' from the typed code; otherwise only the active flag is checked.
                    If validarFiliaisCarteiraPagamento Then
                        Sqlstr = ValidarFiliaisFormaPagamento(Me.txt_FrPagto.Text, False, False)
                    Else
                        Sqlstr = "" & "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFormaPagto, Sqlstr)
                    Sqlstr = String.Empty
                    ' An unknown or inactive code cancels validation, which keeps focus in the
                    ' field until it is corrected.
                    If TbFormaPagto.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = TbFormaPagto.Fields("DS_FORMA_PAGAMENTO").Value
                        ' An empty message removes the error icon from the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    TbFormaPagto.Close()
                    TbFormaPagto = Nothing
                Else
                    lbl_FrPagto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic search form for payment methods. The "_FrPagto" suffix tells it which
    ''' field on this form to fill.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
            ' When the search leaves "SELEÇÃO MULTIPLA" in the label, the grid is reloaded to show
            ' all rows, and Cancelar reloads the saved record or restarts entry.
            If lbl_FrPagto.Text = "SELEÇÃO MULTIPLA" Then
                Call Carrega_Grid_Itens()
                Call Cancelar()
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every authorised payment method listed for this entity, one row at a time by CD_ID.
    ''' No renumbering is needed because no rows remain.
    ''' </summary>
    Private Sub ExcluirTodasFormasAutorizadasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles btnExcluirTodas.Click
        Try
            ' Only the delete permission is checked here, not the button state, because this
            ' action does not go through Controla_Botoes.
            If TbPermissoes.Fields("X_EXCLUIR").Value <> True Then
                Exit Sub
            End If
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            If MsgBox("Confirma Exclusão de Todas as Formas de Pagamento Autorizadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
            ' Loops over the grid rows as loaded; the grid is not rebound until the loop ends, so
            ' the indices stay valid while rows are deleted from the database.
            For i = 0 To dgv_Detalhamento.RowCount - 1 Step 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()
                Call Deleta_Dados("TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "(CD_ID = " & Me.dgv_Detalhamento.Rows(i).Cells("CD_ID").Value & ")")
            Next
            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Call Carrega_Totais_Itens()
            Call Novo(2)
            If txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes, for this entity, every row linked to a given payment code and the row for that code
    ''' itself, then renumbers the items.
    ''' </summary>
    Private Sub btnExcluirVinculada_Click(sender As Object, e As EventArgs) Handles btnExcluirVinculada.Click
        Try
            If TbPermissoes.Fields("X_EXCLUIR").Value <> True Then
                Exit Sub
            End If

            Dim Cd_Forma_Pagamento_Vinculada As String = String.Empty
            Cd_Forma_Pagamento_Vinculada = InputBox("Informe o Código da Forma de Pagamento Vinculada para Exclusão ", "Excluir Formas de Pagamento Vinculadas")
            ' A cancelled or empty prompt, or any non-numeric text, does nothing.
            If IsNumeric(Cd_Forma_Pagamento_Vinculada) Then
                Dim TbFormaPagto As New ADODB.Recordset
                Dim Sqlstr As String = String.Empty

                With TbFormaPagto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If (.State = 1) Then
                        .Close()
                    End If

                    Sqlstr = "SELECT *  FROM DBO.TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_FORMA_PAGAMENTO_VINCULADA = " & Cd_Forma_Pagamento_Vinculada & " AND CD_ENTIDADE = " & Val(ed_Entidade.Text) & " "
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFormaPagto, Sqlstr)
                    Sqlstr = String.Empty

                    ' The linking rows must exist; if none do, the row for the code itself is also
                    ' left untouched. For example, entering 7 removes the rows whose
                    ' CD_FORMA_PAGAMENTO_VINCULADA is 7 and the row whose CD_FORMA_PAGAMENTO is 7.
                    If .RecordCount > 0 Then
                        st_Status.Text = "Aguarde... Excluíndo Dados."
                        Application.DoEvents()
                        Call Deleta_Dados("TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "(CD_FORMA_PAGAMENTO_VINCULADA = " & .Fields("CD_FORMA_PAGAMENTO_VINCULADA").Value & ")" & " AND " & "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ")")
                        ' Exclui a Forma de Pagamento Vinculante.
                        Call Deleta_Dados("TBL_ENTIDADES_FORMA_PAGAMENTO_AUTORIZADAS", "(CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento_Vinculada & ")" & " AND " & "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ")")

                        ' Closes the gaps left by the removed rows so item numbers run 1..N again.
                        Atualiza_Item()

                        MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox("NÃO EXISTEM FORMAS DE PAGAMENTO PARA EXCLUIR COM ESTA FORMA DE PAGAMENTO VINCULADA.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                End With
                Call Fechar_Recordset(TbFormaPagto)

                ' Grid refresh and a new blank entry happen whether or not anything was deleted,
                ' as long as the code was numeric.
                Call Carrega_Totais_Itens()
                Call Novo(2)
                If txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If
                st_Status.Text = "Pronto."
            End If

        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
