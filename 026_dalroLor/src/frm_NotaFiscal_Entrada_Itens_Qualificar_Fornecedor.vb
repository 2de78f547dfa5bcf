' Edits the supplier-qualification data of one item on an incoming invoice: the qualification
' index, acceptance date, buyer and checker user codes and a note. Localizar reads the row through
' SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS, using the entry and item keys shown on
' frm_NotaFiscal_Entrada_Itens. Gravar writes it back to TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS,
' using the copies of those keys in this form's own header boxes. Toolbar clicks send shortcut
' keys that the form's KeyDown handler turns into Novo, Gravar, Alterar or Cancelar. Each of these
' ends in Controla_Botoes, which sets the buttons from the permission recordset loaded at Load.
' Load must give TbSerie its connection before Shown triggers the first Localizar.
Imports ADODB

Public Class frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor
    ''' <summary>
    ''' Shared by Localizar and Gravar; each closes it before reopening it on its own query, and
    ''' FormClosed releases it.
    ''' </summary>
    Dim TbSerie As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load and later read by Controla_Botoes,
    ''' FormClosing and txt_OBS_KeyDown through the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    Dim Linha_Atual As Integer
    Dim Nr_Total_Itens_NF As Integer

    ''' <summary>
    ''' Screen snapshots for change logging: Controla_Botoes(4) fills the current one and compares
    ''' it with the previous one; Controla_Botoes(1) shrinks both back to a single element so the
    ''' next snapshot is not compared.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens this form's permission row for the current user and adds " - SOMENTE LEITURA" to the
    ''' title when none of the three flags is set.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The filter is the form's Name plus the logged-in user's code, so renaming the form
            ' changes which permission row is matched.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty
            ' Read-only means all three flags are False; one True flag is enough to keep the
            ' normal title.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by position in the shared frm_Principal.img_Menus list; changing the
    ''' order of that list changes every icon here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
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
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central state switch: 1 prepares a new entry, 3 opens the loaded row for editing, 4 returns
    ''' to browse mode after a load or save. Other values only update the status bar.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' When all three permissions are False, the command is ignored: mode 2 is passed to
            ' Habilita_Campo and Novo, Salvar, Editar and Excluir stay off in every state.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 ' NOVO
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = False
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' ReDim to a single element drops any earlier snapshot, so the first
                        ' browse after a new entry stores a baseline instead of logging a change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Refills the header boxes from the parent forms, because Gravar builds
                        ' its key from ed_Entrada and ed_Item here.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    ' With X_ALTERAR False nothing changes, so the buttons keep their browse-mode
                    ' state.
                    Case 3 ' EDITAR
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = False
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Browse mode: Novo and Editar follow their permissions, and Salvar, Excluir
                    ' and Cancelar are turned off.
                    Case 4 ' LOCALIZAR
                        Habilita_Campo(2, Me)
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        'EVENTO QUE FAZ O CONTROLE DE GERENCIAMNENTO DE ALTERACOES DOS CAMPOS
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' A snapshot of length 1 is the ReDim placeholder from mode 1, so no
                        ' change is logged. For example, after Novo then Localizar, only a
                        ' baseline is kept. After an edit, Gravar calls Localizar, which calls
                        ' mode 4 again; the new snapshot is then compared with the one taken at
                        ' the previous load.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", frm_NotaFiscal_Entrada_Itens.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current array becomes the baseline for the next comparison; both
                        ' names then refer to the same array until the next
                        ' Carrega_Vetor_Dados_Tela call returns a new one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the Editar button is enabled, which mode 4 allows only for users with
    ''' X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If cmb_Qualificacao_Fornecedor.Enabled = True Then
                cmb_Qualificacao_Fornecedor.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the stored row with Localizar, which ends in browse mode, then calls
    ''' Controla_Botoes(1). The form therefore ends in new-entry state, with Novo and Editar off and
    ''' both snapshots reset.
    ''' </summary>
    Private Sub Cancelar()
        Try
            Type_Cast(Me)
            Localizar()
            Controla_Botoes(1)
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the form's fields into the existing item row and saves them. It never inserts, so it
    ''' needs a row matching ed_Entrada and ed_Item; assigning fields on an empty recordset raises
    ''' an error that goes to the Catch block.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' The Salvar button's state is the guard, so the keyboard shortcut cannot save in
            ' browse or read-only mode.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moves focus off the active control so its Validating handler can run on the value
            ' being edited before the fields are read.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbSerie
                ' State 1 is open and 0 is closed; the row is always reopened, so a row left from
                ' Localizar is never written.
                If .State = 1 Then
                    .Close()
                End If
                Dim Sql = ""
                If .State = 0 Then
                    ' CLng throws on non-numeric header text, which ends the save in the Catch
                    ' block before the recordset opens.
                    Sql = "SELECT CD_USUARIOAT, DT_ATUALIZACAO, NR_QUALIFICACAO_FORNECEDOR, DT_ACEITE_MERCADORIA, CD_USUARIO_COMPRADOR, CD_USUARIO_CONFERENTE, DS_OBSERVACAO_QUALIFICACAO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")"
                    ' A pessimistic lock keeps the row locked while the fields are assigned, up to
                    ' Update.
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Stores the combo's position, not its text: the second entry is saved as 1, and
                ' no selection is saved as -1. Localizar reverses this with SelectedIndex =
                ' CInt(value).
                .Fields("NR_QUALIFICACAO_FORNECEDOR").Value = cmb_Qualificacao_Fornecedor.SelectedIndex
                ' Text that is not a valid date, including blank text, is saved as NULL rather
                ' than rejected; the buyer, checker and note fields below follow the same rule.
                If IsDate(txt_DtAceite.Text) = True Then
                    .Fields("DT_ACEITE_MERCADORIA").Value = txt_DtAceite.Text
                Else
                    .Fields("DT_ACEITE_MERCADORIA").Value = DBNull.Value
                End If
                If IsNumeric(txt_UsuarioComprador.Text) = True Then
                    .Fields("CD_USUARIO_COMPRADOR").Value = txt_UsuarioComprador.Text
                Else
                    .Fields("CD_USUARIO_COMPRADOR").Value = DBNull.Value
                End If
                If IsNumeric(txt_UsuarioConferente.Text) = True Then
                    .Fields("CD_USUARIO_CONFERENTE").Value = txt_UsuarioConferente.Text
                Else
                    .Fields("CD_USUARIO_CONFERENTE").Value = DBNull.Value
                End If
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBSERVACAO_QUALIFICACAO").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBSERVACAO_QUALIFICACAO").Value = DBNull.Value
                End If
                ' Writes all seven assigned columns, including the user and server time set above.
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Loading_Fim(False)
            ' Reloading fills the date and login labels from the view and runs Controla_Botoes(4),
            ' which logs the change against the snapshot taken at the last load.
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Except As Exception
            ' Pending edits are cancelled only when the recordset is open and positioned on a row;
            ' a failure in CLng or Open leaves nothing to cancel.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then
                TbSerie.CancelUpdate()
            End If
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the qualification data for the item selected on frm_NotaFiscal_Entrada_Itens and shows
    ''' it in browse mode.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Type_Cast runs before the fields are read. A NULL or invalid column below assigns
            ' nothing, so that control keeps whatever it holds after this call.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbSerie
                If .State = 1 Then .Close()
                ' The key comes from the parent item form, not from this form's header boxes, so
                ' both must point to the same item.
                Dim Sql = "SELECT NR_QUALIFICACAO_FORNECEDOR, DS_OBSERVACAO_QUALIFICACAO, DT_ACEITE_MERCADORIA, CD_USUARIO_CONFERENTE, CD_USUARIO_COMPRADOR, DS_LOGIN, DS_LOGINAT, DS_LOGIN_COMPRADOR, DS_LOGIN_CONFERENTE, DT_CADASTRO, DT_ATUALIZACAO, DS_OBSERVACAO_QUALIFICACAO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Resetting Codigo_Pesquisado ensures the Shown handler's return-from-search
                ' shortcut runs only once per search.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                'CASO NAO EXISTA O REGISTRO SOLICITADO É FEITO O TRATAMENTO ABAIXO
                If .RecordCount <= 0 Then
                    ' Not finding the row ends in browse mode without refreshing the header or
                    ' setting the status back to Pronto.
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If
                ' NR_QUALIFICACAO_FORNECEDOR must be a valid combo index or NULL is not allowed
                ' here; CInt on NULL raises an error that goes to the Catch block.
                cmb_Qualificacao_Fornecedor.SelectedIndex = CInt(.Fields("NR_QUALIFICACAO_FORNECEDOR").Value)
                If IsDate(.Fields("DT_ACEITE_MERCADORIA").Value) Then
                    txt_DtAceite.Text = .Fields("DT_ACEITE_MERCADORIA").Value
                End If
                ' The login label is filled only together with a numeric code, so a NULL code
                ' leaves both the code box and its label unchanged.
                If IsNumeric(.Fields("CD_USUARIO_COMPRADOR").Value) Then
                    txt_UsuarioComprador.Text = .Fields("CD_USUARIO_COMPRADOR").Value
                    lbl_UsuarioComprador.Text = .Fields("DS_LOGIN_COMPRADOR").Value
                End If
                If IsNumeric(.Fields("CD_USUARIO_CONFERENTE").Value) Then
                    txt_UsuarioConferente.Text = .Fields("CD_USUARIO_CONFERENTE").Value
                    lbl_UsuarioConferente.Text = .Fields("DS_LOGIN_CONFERENTE").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                If IsDBNull(.Fields("DS_OBSERVACAO_QUALIFICACAO").Value) = False Then
                    txt_OBS.Text = .Fields("DS_OBSERVACAO_QUALIFICACAO").Value
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With
            Loading_Fim(False)
            ' The header is refreshed after the fields, and Controla_Botoes(4) then takes the
            ' change-logging snapshot of the fully loaded screen.
            Carrega_Dados_Cabecalho()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the keyboard/load path and checks the button state and unsaved data first;
    ''' Comando 2 closes the shared recordset before clearing. Any value ends with Type_Cast and
    ''' new-entry mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' Parent status values 2 and 99 block new entries, and the form is left as it is.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Editar button means the form is already in new or edit mode, so the
                ' user is offered a save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' Salvar stays enabled when Gravar returned early or failed, so Novo stops
                        ' and keeps the unsaved input on screen.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbSerie.State = 1 Then
                    TbSerie.Close()
                End If
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies invoice header values from frm_NotaFiscal_Entrada and item values from
    ''' frm_NotaFiscal_Entrada_Itens into this form's read-only header boxes. It uses this form's
    ''' own st_Status, not frm_Principal's.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text
            ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text
            ed_Produto.Text = frm_NotaFiscal_Entrada_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_NotaFiscal_Entrada_Itens.lbl_Produto.Text
            ' ed_Entrada, set above, and ed_Item form the key that Gravar uses to find the row to
            ' update.
            ed_Item.Text = frm_NotaFiscal_Entrada_Itens.ed_Item.Text
            ed_NrQuantidade.Text = frm_NotaFiscal_Entrada_Itens.txt_NrQuantidade.Text
            st_Status.Text = "Pronto."
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes both recordsets if open, drops the references, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSerie.State = 1 Then
                TbSerie.Close()
            End If
            TbSerie = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The close prompt appears only for users with X_Alterar; others close without any check.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes("X_Alterar").Value = True Then
                ' Editar disabled means the form is in new or edit mode, so changes may be
                ' unsaved.
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter at the prompt
                    ' keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, choosing No disposes this form at
                            ' once instead of waiting for the normal close.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Runs after Yes or No and replaces e.Cancel, so any message still on the shared
                ' ErrorProvider keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for every toolbar action; the buttons send their shortcut key here, so
    ''' mouse and keyboard follow the same path. Each branch requires Shift not pressed.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then ' Incluir Nova Informação
                e.Handled = False
                Call Novo(0)
                If cmb_Qualificacao_Fornecedor.Enabled = True Then
                    cmb_Qualificacao_Fornecedor.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then ' Gravar Informação
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then ' Imprimir Informação
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then ' Editar Informação
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then ' Excluir Informação
                e.Handled = False
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then ' Cancelar Informação
                ' Focus moves to the combo before Cancelar, so any handler on the control being
                ' left runs before the reload.
                e.Handled = False
                If cmb_Qualificacao_Fornecedor.Enabled = True Then
                    cmb_Qualificacao_Fornecedor.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then ' Informação das Tabelas
                e.Handled = False
                ' Passes these table and view names, as they stand, to the table-information
                ' helper.
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then ' Fechar Tela
                e.Handled = False
                Me.Close()
            End If
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key pressed on the form is passed to Enter_Tab, which handles Enter-to-Tab.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0) reaches Controla_Botoes, and
    ''' TbSerie needs its connection and client cursor before any Open.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            With TbSerie
                .ActiveConnection = CnBanco
                ' A client-side cursor gives Localizar a real RecordCount for its empty-result
                ' check.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Novo(0)
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its configured shortcut, wrapped in braces as a SendKeys key name,
    ''' so the click is handled by the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' First display loads the header and stored row; returning from a search form reloads only the
    ''' row.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Quando retornar de outro cadastro, verifica se foi para inserir.
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                ' Localizar resets Codigo_Pesquisado to 0, so the next Shown takes the full path
                ' unless another search sets it again.
                Call Localizar()
                Exit Sub
            End If
            Carrega_Dados_Cabecalho()
            Call Localizar()
            Me.WindowState = FormWindowState.Maximized
            ' For parent status 2 or 99, the form is forced back to browse mode after the load.
            If (frm_NotaFiscal_Entrada.ed_Status.Text = 2) Or (frm_NotaFiscal_Entrada.ed_Status.Text = 99) Then
                Call Controla_Botoes(4)
            End If
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts this form's name in the shared Variaveis.frm_Nome before the change-log search form is
    ''' opened.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        Variaveis.frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, String.Empty, False, False)
    End Sub

    Private Sub txt_DtAceite_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAceite.GotFocus
        ComFocus(Me, txt_DtAceite, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_DtAceite_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtAceite.LostFocus
        SemFocus(Me, txt_DtAceite, 1)
    End Sub

    Private Sub txt_DtAceite_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAceite.KeyPress
        ' Each typed character is passed by its code through Numeros and replaced by the character
        ' whose code comes back.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-blank date goes to Format_Data; a False result cancels, so focus stays in the box. A
    ''' blank date is allowed and clears any error icon.
    ''' </summary>
    Private Sub txt_DtAceite_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtAceite.Validating
        Try
            If Trim(txt_DtAceite.Text) <> "" Then
                If Format_Data(txt_DtAceite, txt_DtAceite.Text) = False Then
                    e.Cancel = True
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtAceite, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UsuarioComprador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UsuarioComprador.GotFocus
        ComFocus(Me, txt_UsuarioComprador, "Código do Usuário Comprador.", 1)
    End Sub

    Private Sub txt_UsuarioComprador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UsuarioComprador.LostFocus
        SemFocus(Me, txt_UsuarioComprador, 1)
    End Sub

    ''' <summary>
    ''' Same filter pattern as the date box, but through NumerosP.
    ''' </summary>
    Private Sub txt_UsuarioComprador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UsuarioComprador.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the user lookup by calling the button handler directly.
    ''' </summary>
    Private Sub txt_Usuario_Compromisso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UsuarioComprador.KeyDown
        Try
            Select Case e.KeyCode
                Case Is = Cd_Campo_Pesq
                    btn_UsuarioComprador_Click(sender, e)
            End Select
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a typed buyer code belongs to an active user and shows that user's login.
    ''' Unknown or inactive codes keep focus in the box.
    ''' </summary>
    Private Sub txt_Usuario_Compromisso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UsuarioComprador.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo skips the lookup; this path leaves
            ' txt_DescCampo as it is.
            If txt_UsuarioComprador.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_UsuarioComprador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Application.DoEvents()
                Dim TbBuscaCdCnt As New Recordset
                With TbBuscaCdCnt
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Only users with X_ATIVO = 1 match, so a code like 15 for an inactive user gets
                ' the same error as one that does not exist.
                Dim Sql As String = "SELECT CD_CODUSUARIO, DS_LOGIN FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & CLng(txt_UsuarioComprador.Text) & " AND X_ATIVO = 1"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBuscaCdCnt, Sql)
                Sql = String.Empty
                With TbBuscaCdCnt
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UsuarioComprador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UsuarioComprador.Text = .Fields("DS_LOGIN").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UsuarioComprador, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbBuscaCdCnt = Nothing
            Else
                ' Blank or non-numeric text clears the login and any error, and Gravar then saves
                ' the code as NULL.
                lbl_UsuarioComprador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_UsuarioComprador, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' Cleared after a completed check, so the next comparison at the top starts from an
            ' empty value.
            Variaveis.txt_DescCampo = String.Empty
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both user lookups open frm_PesqPadrao on "frm_Usuarios"; the "_Comprador" or "_Conferente"
    ''' suffix in Variaveis.frm_Nome is the only difference between the two calls.
    ''' </summary>
    Private Sub btn_UsuarioComprador_Click(sender As Object, e As EventArgs) Handles btn_UsuarioComprador.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Comprador"
            Dim OpenForm As String = "frm_Usuarios"
            Centra_Pesquisa(frm_PesqPadrao, OpenForm, False, False)
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_UsuarioConferente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UsuarioConferente.GotFocus
        ComFocus(Me, txt_UsuarioConferente, "Código do Usuário Conferente.", 1)
    End Sub

    Private Sub txt_UsuarioConferente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_UsuarioConferente.LostFocus
        SemFocus(Me, txt_UsuarioConferente, 1)
    End Sub

    Private Sub txt_UsuarioConferente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_UsuarioConferente.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_UsuarioConferente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_UsuarioConferente.KeyDown
        Try
            Select Case e.KeyCode
                Case Is = Cd_Campo_Pesq
                    btn_UsuarioConferente_Click(sender, e)
            End Select
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the buyer check, applied to the checker code and its login label.
    ''' </summary>
    Private Sub txt_UsuarioConferente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_UsuarioConferente.Validating
        Try
            If txt_UsuarioConferente.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_UsuarioConferente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                Application.DoEvents()
                Dim TbBuscaCdCnt As New Recordset
                With TbBuscaCdCnt
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim Sql As String = "SELECT CD_CODUSUARIO, DS_LOGIN FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & CLng(txt_UsuarioConferente.Text) & " AND X_ATIVO = 1"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBuscaCdCnt, Sql)
                Sql = String.Empty
                With TbBuscaCdCnt
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UsuarioConferente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UsuarioConferente.Text = .Fields("DS_LOGIN").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_UsuarioConferente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbBuscaCdCnt = Nothing
            Else
                lbl_UsuarioConferente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_UsuarioConferente, "", ErrorIconAlignment.MiddleLeft)
            End If
            Variaveis.txt_DescCampo = String.Empty
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UsuarioConferente_Click(sender As Object, e As EventArgs) Handles btn_UsuarioConferente.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Conferente"
            Dim OpenForm As String = "frm_Usuarios"
            Centra_Pesquisa(frm_PesqPadrao, OpenForm, False, False)
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Enter in the note box acts as the end of the form: it offers to save while editing, then
    ''' moves to the next control.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key keeps Enter from adding a line break to the note.
                e.SuppressKeyPress = True
                ' The prompt appears only for users with X_ALTERAR and only in new or edit mode,
                ' and its default answer is No.
                If TbPermissoes("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
                ' Inside the Enter branch this condition is always met, so Tab is sent whether or
                ' not the record was saved.
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
                    System.Windows.Forms.SendKeys.Send("{TAB }")
                End If
            End If
        Catch Except As Exception
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
