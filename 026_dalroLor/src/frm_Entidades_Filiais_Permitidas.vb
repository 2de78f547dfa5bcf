' Maintains the list of branch codes (CD_FILIAL) permitted for one entity, whose header values
' come from the calling client or salesperson form. The items are stored as numbered rows in
' TBL_ENTIDADES_FILIAIS_PERMITIDAS and read back through the SEL_ENTIDADES_FILIAIS_PERMITIDAS
' view. Toolbar buttons only replay shortcut keys, so every action goes through the KeyDown
' handler into Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio. These routines share the
' TbEntidades_Dependentes recordset and the global Codigo_Pesquisado: Gravar writes a row and
' hands its CD_ID to Localizar, which fills the screen, refreshes the grid and switches the
' buttons to view mode through Controla_Botoes. Load must run first, because it fetches the
' permission row and binds the recordsets to the connection that later queries rely on.
Imports System.Windows.Forms

Public Class frm_Entidades_Filiais_Permitidas

    ''' <summary>
    ''' Recordset for the row being viewed or edited. Localizar opens it on the view, Gravar opens
    ''' an empty table query on it for inserts, and Novo(2) closes it so the next save starts as a
    ''' fresh insert.
    ''' </summary>
    Dim TbEntidades_Dependentes As ADODB.Recordset = New ADODB.Recordset
    Dim TbEntidades As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user (X_INCLUIR, X_ALTERAR, X_EXCLUIR). It is filled in
    ''' Load and read by Controla_Botoes, Relatorio, FormClosing and the multiple delete, all of
    ''' which expect it to be open on a row.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Grid row index of the last double-clicked item; Excluir lowers it by one after a deletion.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places read from the current branch setup by Carrega_Configuracoes_Filial; it stays
    ''' 0 if no branch row is found.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Name of the calling form, copied from the global frm_Nome in Load. It is copied because
    ''' frm_Nome is overwritten later when the lookup or history windows open.
    ''' Carrega_Dados_Cabecalho uses it to choose which form supplies the header.
    ''' </summary>
    Dim frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen-value snapshots used for the change history. Controla_Botoes(4) takes the current one
    ''' and, once a previous snapshot exists, passes both to Grava_Vetor_Dados_Tela. A one-element
    ''' array means there is no previous snapshot.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}


#Region "Declaração de Métodos"

    ''' <summary>
    ''' Parses the trimmed text as a whole number under the current culture, so " 42 " gives 42.
    ''' Empty or non-integer text raises FormatException, and values outside the Long range raise
    ''' OverflowException; either ends in the caller's Trata_Erros handler. The entity and item
    ''' values placed into SQL text here are therefore always formatted as integers.
    ''' </summary>
    Private Function Valor_Numerico(ByVal Texto As String) As Long
        Return Long.Parse(Texto.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture)
    End Function

    ''' <summary>
    ''' Queries the permission view for this form name and the logged user. When inclusion, deletion
    ''' and change are all denied, it appends " - SOMENTE LEITURA" to the window title.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Comando As String
                Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Comando)
                Comando = String.Empty

                If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False _
                   And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch Except As Exception
            ' Errors here, as in every method of the form, go to Trata_Erros with the current
            ' method's name appended, and the method then returns normally.
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Button icons are taken by fixed position from the main form's shared image list, so
    ''' reordering that list changes the icons shown here.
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
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 is a new record, 3 is edit and 4 is view; any
    ''' other value only updates the status text. A user with no include, change or delete right is
    ''' forced to read-only and jumps straight to Sair, whatever mode was requested.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False _
                  And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                ' Sair still sets "Pronto.", so the status bar does not stay on the waiting
                ' message.
                GoTo Sair
            End If

            Select Case Comando
                ' New mode opens the fields only with the include right. Excluir stays enabled so
                ' the unsaved entry can be discarded. Both snapshots are reset to one element, so
                ' the first view after saving records no change history.
                Case 1 'Novo
                    If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)

                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    If txt_Filial.Enabled = True Then txt_Filial.Focus()

                    Call Formata_Campos()

                    frm_Principal.ErrorProvider.Clear()

                ' Edit mode requires the change right. Without it nothing changes here, and the
                ' buttons keep their view-mode state.
                Case 3 'Editar
                    If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)

                        btn_Salvar.Enabled = True
                        btn_Editar.Enabled = False

                        If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                            btn_Excluir.Enabled = True
                        Else
                            btn_Excluir.Enabled = False
                        End If

                        btn_Cancelar.Enabled = True
                    End If

                ' View mode locks the fields and lets Novo and Editar follow the user's rights.
                ' The snapshot is taken here because view mode follows every load and save. When a
                ' previous snapshot exists, the difference is logged for this CD_ID before the
                ' current snapshot becomes the previous one.
                Case 4 ' Visualiza
                    Call Habilita_Campo(2, Me)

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

                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_FILIAIS_PERMITIDAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

Sair:       st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the report filtered to the current entity. An unsaved new record is saved first, and
    ''' printing stops if it still has no CD_ID. A record being edited (change right present, Editar
    ''' disabled) is saved only if the user confirms.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

            ElseIf TbPermissoes.Fields.Item("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then

                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If


            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula restricts the report view to the header entity; for example,
            ' entity 15 gives "{SEL_ENTIDADES_FILIAIS_PERMITIDAS.CD_ENTIDADE} = 15".
            Ds_Formula_Relatorio = ("{SEL_ENTIDADES_FILIAIS_PERMITIDAS.CD_ENTIDADE} = " & Valor_Numerico(ed_Entidade.Text))

            Call Centra_Relatorio("rel_Entidades_Filiais_Pemitidas.lay", "DADOS FILIAIS PERMITIDAS.", "Relatório de Filial Autorizada do Cliente", Nothing, "", 0)

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Runs only when Editar is enabled, which view mode grants to users with the change right.
    ''' </summary>
    Private Sub Alterar()

        Try
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Filial.Enabled = True Then txt_Filial.Focus()

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Without a CD_ID the screen is cleared and left in new mode. Otherwise the stored row is
    ''' reloaded through Localizar, which discards any unsaved edits.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            Else
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the shown item by entity and item number, then renumbers the remaining items; for an
    ''' unsaved entry it only asks whether to discard it. Both paths then refresh the grid and
    ''' reopen the form in new mode with the recordset closed.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão da Filial : " & txt_Filial.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia()

                ' The delete matches on CD_ENTIDADE plus CD_ITEM, so the header and ed_Item must
                ' still describe the loaded row.
                Call Deleta_Dados("TBL_ENTIDADES_FILIAIS_PERMITIDAS", "(CD_ENTIDADE = " & Valor_Numerico(ed_Entidade.Text) & ") AND (CD_ITEM = " & Valor_Numerico(ed_Item.Text) & ")")
                Linha_Atual = Linha_Atual - 1

                ' Renumbering must follow the delete so that the gap left by the removed item
                ' closes.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Filial.Enabled = True Then txt_Filial.Focus()

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the branch code, then inserts or updates one row through TbEntidades_Dependentes.
    ''' It then reloads the row with Localizar, so the screen, grid and buttons reflect the stored
    ''' values.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending Tab moves focus off the active field so that its Validating handler runs and
            ' posts any error. The DoEvents call below lets that key be processed before the
            ' ErrorProvider is checked.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' A non-numeric branch code sets the error that the check below catches.
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation,
                      My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            Dim Cmd As String

            ' For inserts, the recordset is opened on CD_ID = 0 only to obtain the table's columns
            ' for AddNew; the arguments 2, 2 are adOpenDynamic and adLockPessimistic. When the
            ' recordset is already open and a CD_ID is shown, it still holds the row Localizar
            ' loaded, and that row is updated in place.
            With TbEntidades_Dependentes
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Cmd = "SELECT * FROM DBO.TBL_ENTIDADES_FILIAIS_PERMITIDAS WHERE (CD_ID = 0)"
                    .Open(Cmd, , 2, 2)
                    Cmd = String.Empty
                Else
                    If Not IsNumeric(lbl_ID.Text) Then
                        .Close()
                        Cmd = "SELECT * FROM DBO.TBL_ENTIDADES_FILIAIS_PERMITIDAS WHERE (CD_ID = 0)"
                        .Open(Cmd, , 2, 2)
                        Cmd = String.Empty
                    End If
                End If

                ' A new row gets the creating user and the item number from Busca_MaxItem for this
                ' entity. That number is also written back to ed_Item, which Carrega_Grid_Itens
                ' later uses to select the grid row.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_FILIAIS_PERMITIDAS", "CD_ENTIDADE = " & Valor_Numerico(ed_Entidade.Text))
                End If

                ' The updater, entity, item, branch and server timestamp are written on both
                ' insert and update.
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields.Item("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields.Item("CD_ITEM").Value = ed_Item.Text
                .Fields.Item("CD_FILIAL").Value = txt_Filial.Text
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new CD_ID is read from the updated recordset. In both cases
            ' Localizar then reopens the record from the view, which also fills the login and
            ' branch description labels.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbEntidades_Dependentes.Fields.Item("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When the global X_Novo_Registro_Item is set, the Novo shortcut is replayed so
            ' another item can be entered right away.
            If X_Novo_Registro_Item = True Then System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' On failure, a pending AddNew or edit is cancelled when the recordset is open (state
            ' 1) and on a row, so the next Gravar does not reuse a half-filled row.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose CD_ID is in the global Codigo_Pesquisado; a value of 0 means there is
    ''' nothing to load.
    ''' </summary>
    Private Sub Localizar()

        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            Dim Cmd As String

            With TbEntidades_Dependentes

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Cmd = "SELECT * FROM DBO.SEL_ENTIDADES_FILIAIS_PERMITIDAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Cmd, , 2, 2)
                ' Codigo_Pesquisado is reset right after the query, so a later call cannot reload
                ' the same record by accident.
                Codigo_Pesquisado = 0
                Cmd = String.Empty

                ' Each field is copied only when it is numeric, a date or not null, so a missing
                ' value leaves the control as Type_Cast left it.
                If IsNumeric(.Fields.Item("CD_ID").Value) Then lbl_ID.Text = .Fields.Item("CD_ID").Value

                If IsNumeric(.Fields.Item("CD_ITEM").Value) Then ed_Item.Text = .Fields.Item("CD_ITEM").Value
                If IsNumeric(.Fields.Item("CD_FILIAL").Value) Then txt_Filial.Text = .Fields.Item("CD_FILIAL").Value

                If IsDate(.Fields.Item("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields.Item("DT_CADASTRO").Value
                If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields.Item("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields.Item("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value
                If Not IsDBNull(.Fields.Item("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields.Item("DS_LOGINAT").Value
                If Not IsDBNull(.Fields.Item("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields.Item("DS_FILIAL").Value

            End With

            ' The active control's text is kept in txt_DescCampo. The branch Validating handler
            ' compares against it to skip the lookup when the code has not changed.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' Header, grid and buttons are refreshed in this order. Controla_Botoes(4) takes the
            ' change-history snapshot, so the screen must be fully filled first.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user's request: it needs Novo enabled and, when the form is in new or edit
    ''' mode (Editar disabled), offers to save first. Comando 2 follows a deletion and closes the
    ''' recordset, so Gravar treats the next save as an insert. With any value, the screen is then
    ''' cleared and put in new mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled Then
                    ' Gravar does nothing while Salvar is disabled, so declining the prompt or
                    ' lacking rights simply drops the entry.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If

            End If

            If Comando = 2 Then
                If TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the entity code, name and CNPJ from the calling client or salesperson form; for a
    ''' salesperson the caption also changes to "Vendedor". For any other caller the header is left
    ''' unchanged, although later queries parse ed_Entidade as a number.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            'Se Existir o Formulário Cliente
            Select Case frm_Detalhamento
                Case "frm_Clientes"
                    ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text
                Case "frm_Vendedor"
                    lab_Entidade.Text = "Vendedor"
                    ed_Entidade.Text = frm_Vendedor.lbl_Cod.Text
                    lbl_Entidade.Text = frm_Vendedor.txt_Entidade.Text
                    ed_NrCNPJ.Text = frm_Vendedor.txt_NrCNPJ.Text
            End Select

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the item grid and then applies field formatting; it is called after every load, save
    ''' and delete.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Only posts status text and pumps pending messages.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Binds the entity's items, ordered by CD_ITEM, to the grid and selects the row matching
    ''' ed_Item. When items are numbered 1 to n, item k sits at row k-1, and a number past the end
    ''' selects the last row. For example, item 5 with 3 rows selects row index 2, and item 2
    ''' selects index 1.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim Ds_Pesquisa As New DataSet
            Dim Cmd As String
            Dim Bind_Source As New BindingSource

            Cmd = "SELECT * FROM DBO.SEL_ENTIDADES_FILIAIS_PERMITIDAS WHERE (CD_ENTIDADE = " & Valor_Numerico(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."

            Application.DoEvents()
            Call Loading_Inicia()

            Call Set_Data_Pesquisa(Cmd, Ds_Pesquisa, "SEL_ENTIDADES_FILIAIS_PERMITIDAS")

            Bind_Source.DataSource = Ds_Pesquisa
            Bind_Source.DataMember = Ds_Pesquisa.Tables("SEL_ENTIDADES_FILIAIS_PERMITIDAS").TableName
            dgv_Detalhamento.DataSource = Bind_Source

            ' ClearSelection removes the default first-row highlight before the matching item is
            ' selected.
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()

                If IsNumeric(ed_Item.Text) Then
                    ' ed_Item.Text is compared and used as an index through late-bound conversion
                    ' from string to number.
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If

            End If

            Call Loading_Fim()
            Cmd = String.Empty

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the entity's items as 1, 2, 3 and so on in CD_ITEM order; for example, remaining
    ''' items 1, 2 and 4 become 1, 2 and 3. The old numbers are read from a client-side cursor, and
    ''' each UPDATE matches the row by its old number.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim Cmd As String
            Dim Tb_Itens As New ADODB.Recordset

            With Tb_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Cmd = "SELECT * FROM DBO.TBL_ENTIDADES_FILIAIS_PERMITIDAS WHERE (CD_ENTIDADE = " & Valor_Numerico(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Itens, Cmd)
                Cmd = String.Empty

                If .RecordCount > 0 Then
                    Dim X As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        'Finalmente Gravando
                        Dim Tr_Gravacao As ADODB.Connection = ConexaoBd.CnBanco

                        Dim Cmd_Gravacao As String = "UPDATE DBO.TBL_ENTIDADES_FILIAIS_PERMITIDAS SET CD_ITEM = " & X & _
                                                     " WHERE (CD_ENTIDADE = " & Valor_Numerico(ed_Entidade.Text) & ") AND (CD_ITEM = " & .Fields.Item("CD_ITEM").Value & ")"
                        Tr_Gravacao.Execute(Cmd_Gravacao)
                        X = X + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
                Tb_Itens = Nothing
            End With

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Centers the first column header and turns off automatic column generation. When
    ''' Carrega_Grid_Itens binds the data, the grid therefore creates no columns from the data
    ''' source beyond the ones already defined on it, which is why this runs before that binding in
    ''' Load.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the number of unit-value decimal places for the logged branch and company. A null or
    ''' non-numeric setting falls back to 2, while a missing row leaves the field at 0.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Cmd As String
            Dim Tb_Configuracoes As New ADODB.Recordset

            With Tb_Configuracoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Cmd = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Configuracoes, Cmd)
                Cmd = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields.Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If

                .Close()
                Tb_Configuracoes = Nothing
            End With

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Declaração de Eventos"

    ''' <summary>
    ''' Closes each of the three recordsets if open and drops the references before Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Filiais_Permitidas_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the configured shortcut keys to actions. The toolbar buttons send these same keys, so
    ''' this handler is the single dispatch point. The test e.Shift = 0 checks that Shift is not
    ''' held.
    ''' </summary>
    Private Sub frm_Entidades_Filiais_Permitidas_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Filial.Enabled = True Then txt_Filial.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Filial.Enabled = True Then txt_Filial.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_FILIAIS_PERMITIDAS", "SEL_ENTIDADES_FILIAIS_PERMITIDAS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
                Exit Sub
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Entidades_Filiais_Permitidas_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
    Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When the form is opened with "CHAMOU_CADASTRO" and a code is waiting in Codigo_Pesquisado,
    ''' that record is loaded and the window is not maximized. Otherwise the form is maximized.
    ''' </summary>
    Private Sub frm_Entidades_Filiais_Permitidas_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            Me.WindowState = FormWindowState.Maximized

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The start-up order matters. Permissions come before any button handling, and frm_Nome is
    ''' captured before child windows change it. Branch settings and connections come before
    ''' queries, and the header comes before the grid, which filters on ed_Entidade. Novo(0) runs
    ''' last to open an empty entry.
    ''' </summary>
    Private Sub frm_Entidades_Filiais_Permitidas_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            frm_Detalhamento = frm_Nome

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()

            Call Cria_TxtFoco(Me)

            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            Call Novo(0)

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the change right are asked. When Editar is disabled (new or edit mode), the
    ''' user may save, cancel the close, or drop the changes, and the form is disposed when the MDI
    ''' parent is closing. Closing is then blocked while the ErrorProvider still flags a field.
    ''' </summary>
    Private Sub frm_Entidades_Filiais_Permitidas_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' A True result from Verifica_ErrorProvider keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its action's shortcut key, so the KeyDown handler does the actual
    ''' work.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked item by its CD_ID and remembers its row index in Linha_Atual.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Reading the "CD_ID" cell requires the grid to expose a column with that name.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-history search only when a record is loaded; frm_Nome is set to this form's
    ''' name first.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
        End If
    End Sub

    ''' <summary>
    ''' The focus handlers pass the branch field and its hint text to shared helpers.
    ''' </summary>
    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.")
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The configured search key opens the branch lookup window, the same as clicking its
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Tabela_Preco_Click(sender, e)

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character's code is passed through Numeros and replaced by the code it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the branch code. An empty field sets the required error. A value equal to
    ''' txt_DescCampo (unchanged since Localizar) skips the query. A number is looked up in
    ''' TBL_EMPRESAS_FILIAIS for the current company.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
                lbl_Filial.Text = ""
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Cmd As String
                Dim Tabelas As New ADODB.Recordset

                With Tabelas

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Cmd = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Valor_Numerico(txt_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabelas, Cmd)
                    Cmd = String.Empty

                    ' An unknown code keeps focus on the field through e.Cancel. A code that is
                    ' found fills the branch name and clears the error by passing an empty
                    ' message.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Registro com este Código")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields.Item("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "")
                    End If

                    .Close()
                    Tabelas = Nothing

                End With

            Else
                ' Non-numeric text gets the required error but does not cancel, so focus can still
                ' leave; Gravar's error check then stops the save.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
            End If

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name before opening the branch search, as the history button
    ''' does.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every item shown in the grid by CD_ID after a single confirmation, checking only the
    ''' delete right. The grid is not rebound inside the loop, so row indices stay valid until the
    ''' end. The grid is then reloaded, and the form returns to new mode with the recordset closed.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = False Then Exit Sub

            If MsgBox("Confirma Exclusão de Todas as Filial Autorizadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            For X As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                Call Deleta_Dados("TBL_ENTIDADES_FILIAIS_PERMITIDAS", "(CD_ID = " & dgv_Detalhamento.Rows(X).Cells("CD_ID").Value & ")")

            Next
            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Filial.Enabled = True Then txt_Filial.Focus()

            st_Status.Text = "Pronto."

        Catch Except As Exception
            Call Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
