' Edits the purchase date, warranty date and useful life in months of one incoming-invoice item,
' which is identified by the ID and header copied from the open item and invoice forms. Load reads
' the user's permission row, copies the header, and calls Localizar, which opens the item through
' the SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS view into Tb_DadosAdicionais, fills the boxes and puts
' the buttons in edit mode. Gravar writes the three values back through that same recordset and
' reloads the item. Controla_Botoes(4) then logs the differences against the screen snapshot taken
' at Load, and the form closes. Toolbar buttons send the configured shortcut keys, so mouse and
' keyboard actions both pass through the KeyDown handler and its guards. TbPermissoes must be
' loaded before any of this runs, because every button mode reads its X_ flags.
Imports ADODB

Public Class frm_NotaFiscal_Entrada_Itens_Dados_Adicionais

    ''' <summary>
    ''' Item recordset shared by three methods: Localizar opens it on the SEL_ view, Gravar edits
    ''' and updates its current row, and FormClosed closes it. Load sets its connection and client
    ''' cursor before the first Open.
    ''' </summary>
    Dim Tb_DadosAdicionais As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled at Load by Get_Permissao_Usuario.
    ''' Controla_Botoes and FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so a call
    ''' made before it is open fails on Fields and ends in the Catch.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    Dim myDA As System.Data.SqlClient.SqlDataAdapter
    Dim myDataSet As System.Data.DataSet
    Dim Nr_Umidade As String

    Dim Cod_Entidade As Long                                                        ' Grava Código Fornecedor/Cliente Pesquisado
    Dim Desc_Entidade As String                                                     ' Grava Nome Fornecedor/Cliente

    '//  Utilizando validação automática de Log de Alterações, pois não existe arquivo físico no combo...
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Get_Permissao_User_OLD
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Function Get_Permissao_User_OLD() As Byte

        ' The query filters the permission view by this form's Name and the global Codigo_Usuario.
        ' With no matching row, reading Fields at EOF raises an error, which goes to Trata_Erros
        ' without changing the title.
        Try

            '
            ' Verifica Restrição de Campos por Usuários
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim SQL As String = "SELECT * FROM " & _
                                    "       DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                                    "      (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' VB's And does not short-circuit, so all three flags are read, and the title only
                ' changes when every one is False.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With


        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try


    End Function

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Carrega_Imagens
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Carrega_Imagens()

        ' Images are picked by position in the shared list. An index the list lacks throws, and
        ' the assignments after it are skipped, so the last one needs at least 97 images in
        ' img_Menus.
        Try

            '
            ' Carrega Menus
            '
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Controla_Botoes
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Controla_Botoes(ByVal Comando As Byte)


        ' Comando 1 prepares a new entry, 3 opens the loaded record for editing (from Localizar
        ' and Alterar), and 4 locks the screen after a save (from Gravar). Any other value changes
        ' nothing except the status text.
        Try

            '
            ' Configura Utilização do Menu de Botões
            '
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' For users with no include, delete or change rights, every mode ends here. That
            ' includes Case 4, so this branch never takes an audit snapshot.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                '
                ' Botão Novo Registro
                '
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Each case sets only the buttons it names, and every other button keeps its
                ' previous state.
                Select Case Comando

                    '
                    ' Novo Registro
                    '
                    Case 1
                        '
                        ' Libera Campos para Digitação
                        '
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            '
                            ' Botão Salvar
                            '
                            btn_Salvar.Enabled = True

                            '
                            ' Botão Excluir
                            '
                            btn_Excluir.Enabled = True

                        Else
                            Habilita_Campo(2, Me)

                            '
                            ' Botão Salvar
                            '
                            btn_Salvar.Enabled = False

                            '
                            ' Botão Excluir
                            '
                            btn_Excluir.Enabled = False

                        End If

                        '
                        ' Redefine Vetor de Auditoria
                        '
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        '
                        ' Botão Novo
                        '
                        btn_Novo.Enabled = False

                        '
                        ' Botão Editar
                        '
                        btn_Editar.Enabled = False

                        '
                        ' Botão Cancelar
                        '
                        btn_Cancelar.Enabled = True

                        '
                        ' Recupera Entidade Pesquisada
                        '
                        If Cod_Entidade > 0 Then
                            ' Only a positive Cod_Entidade is copied. At 0 both labels keep what
                            ' they already show.
                            lbl_Cod.Text = Cod_Entidade
                            lbl_Produto.Text = Desc_Entidade
                        End If

                        '
                        ' Limpa Provider de Erros
                        '
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing in this case runs, so the fields and buttons stay
                    ' as the previous mode left them.
                    Case 3

                        '
                        ' Opção Localizar
                        '
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then

                            '
                            ' Libera Campos para Digitação
                            '
                            Habilita_Campo(1, Me)

                            '
                            ' Botão Salvar
                            '
                            btn_Salvar.Enabled = True

                            '
                            ' Botão Editar
                            '
                            btn_Editar.Enabled = False

                            '
                            ' Botão Excluir
                            '
                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            '
                            ' Botão Cancelar
                            '
                            btn_Cancelar.Enabled = True

                        End If

                    ' Locks the fields and re-enables Editar when allowed, so Alterar can reopen
                    ' the record. It also clears validation marks and runs the change-log
                    ' comparison.
                    Case 4

                        '
                        ' Desabilita Campos para Digitação
                        '
                        Call Habilita_Campo(2, Me)

                        '
                        ' Botão Novo Registro
                        '
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        '
                        ' Botão Salvar
                        '
                        btn_Salvar.Enabled = False

                        '
                        ' Botão Editar
                        '
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        '
                        ' Botão Excluir
                        '
                        btn_Excluir.Enabled = False

                        '
                        ' Botão Cancelar
                        '
                        btn_Cancelar.Enabled = False

                        '
                        ' Limpa Provider de Erros
                        '
                        frm_Principal.ErrorProvider.Clear()

                        '
                        ' Auditoria de Log das Alterações
                        ' -------------------------------------------------------
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' The log is written against the baseline that Load takes after Localizar.
                        ' After a ReDim to a single element, the length is 1, so that pass only
                        ' takes a snapshot of the screen and becomes the baseline for the next
                        ' comparison.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Receives the table name, the item ID from lbl_ID as the record key,
                            ' and the new and old screen arrays.
                            Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The snapshot just taken becomes the baseline for the next Case 4
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        ' -------------------------------------------------------

                End Select
            End If

            '
            ' Pronto
            '
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Novo
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Novo(ByVal Comando As Byte)

        ' Comando 0 means the user asked for a new entry and runs the guards below, and 2 closes
        ' the item recordset first. Other values skip both and go straight to resetting the
        ' screen.
        Try

            '
            ' Aguarde Leitura de Dados
            '
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then

                ' A disabled Novo button, for example when the user lacks X_INCLUIR, makes the
                ' request a no-op.
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' Editar is disabled while the record is in edit mode (Case 1 or 3), so there may
                ' be unsaved typing to offer to save.
                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' Gravar leaves Salvar enabled when it exits early or fails before
                        ' Controla_Botoes(4) disables it. Stopping here keeps the unsaved screen
                        ' instead of wiping it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If

            End If

            If Comando = 2 Then
                ' State 1 is ADO's open state. Closing lets Gravar reopen the row from the table
                ' later, since it only opens when the state is 0.
                If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()
            End If

            ' Declara Variaveis e Inicia Campos Formulario
            ' --------------------------------------------
            Call Type_Cast(Me)

            ' Configura Botões
            ' ----------------
            Call Controla_Botoes(1)

            ' Pronto
            ' ------
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Alterar
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Alterar()

        Try

            ' The guard makes the edit shortcut a no-op for read-only users and while the record
            ' is already being edited.
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' Configura Botões
            ' ----------------
            Call Controla_Botoes(3)

            ' Focus is only moved when Case 3 actually enabled the fields.
            If txt_DtCompra.Enabled = True Then txt_DtCompra.Focus()

            ' Pronto
            ' ------
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Cancelar
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Cancelar()

        Try

            '
            ' Verifica se Gravação ou Alteração
            '
            If IsNumeric(lbl_ID.Text) = True Then
                ' Localizar takes its key from this global, not from the label. The reload
                ' discards edits and returns the buttons to Case 3.
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                '
                ' Declara Variaveis e Inicia Campos Formulario
                ' --------------------------------------------
                Call Type_Cast(Me)

                ' Configura Botões
                ' ----------------
                Call Controla_Botoes(1)

            End If

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Excluir
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Excluir()
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Gravar
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Botão de Gravação de Dados
            ' --------------------------
            If btn_Salvar.Enabled = False Then Exit Sub

            '
            ' Valida se Existe Algum Objeto com Erro
            '
            SendKeys.Send("{TAB}")

            ' Variavel de Mensagem
            ' --------------------
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents also processes the TAB queued just above, so the focused box's Validating
            ' handler runs before its text is read below.
            System.Windows.Forms.Application.DoEvents()

            '
            ' Resgata Código do Cadastro - Alterando ou Gravando
            '
            If IsNumeric(lbl_ID.Text) = False Then

                '------------------------------------------------------------------------
                ' Variável de Mensagem
                '------------------------------------------------------------------------
                MsgBox("Serviço não Localizado!", MsgBoxStyle.Critical, My.Application.Info.Title)
                ' This exit happens before Loading_Inicia and leaves Salvar enabled, which Novo
                ' relies on to stop.
                Exit Sub

            End If

            ' Variavel de Mensagem
            ' --------------------
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            ''Abre Arquivo de Serviços
            Call Loading_Inicia(0)

            With Tb_DadosAdicionais

                Dim SQL = ""

                ' After Localizar the recordset is already open on the SEL_ view row, so the edit
                ' goes through that row. The table itself is only opened here when the recordset
                ' is closed, for example after Novo(2).
                If .State = 0 Then

                    SQL = "SELECT * FROM " & _
                          "       DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                          "WHERE (CD_ID = " & Me.lbl_ID.Text & ")"

                    ' No connection is passed, so Open uses the ActiveConnection set in Load, with
                    ' a dynamic cursor and pessimistic locking for the update.
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    SQL = String.Empty

                End If

                ' With no row nothing is written, yet the code still reports success and calls
                ' Localizar, which then shows "Nenhum Registro Localizado!" and closes the form.
                If .RecordCount > 0 Then

                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                    ' A blank or invalid date is stored as NULL. For example, "" sets DT_COMPRA to
                    ' DBNull rather than keeping the old value.
                    If IsDate(txt_DtCompra.Text) = True Then
                        .Fields("DT_COMPRA").Value = txt_DtCompra.Text
                    Else
                        .Fields("DT_COMPRA").Value = DBNull.Value
                    End If

                    If IsDate(txt_DtGarantia.Text) = True Then
                        .Fields("DT_GARANTIA").Value = txt_DtGarantia.Text
                    Else
                        .Fields("DT_GARANTIA").Value = DBNull.Value
                    End If

                    ' Non-numeric text is stored as 0. For example, an empty box writes
                    ' NR_VIDA_UTIL_MESES = 0.
                    If IsNumeric(txt_VidaUtil.Text) = True Then
                        .Fields("NR_VIDA_UTIL_MESES").Value = txt_VidaUtil.Text
                    Else
                        .Fields("NR_VIDA_UTIL_MESES").Value = 0
                    End If

                    ' The timestamp comes from the database server, not the workstation clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)

                    .Update()

                End If

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' The reload shows the values as stored, so a date saved as NULL reappears blank or
            ' defaulted. Localizar leaves Case 3, then Case 4 writes the change log and the form
            ' closes.
            Codigo_Pesquisado = lbl_ID.Text
            Call Localizar()

            ' Pronto
            ' ------
            frm_Principal.st_Status.Text = "Pronto."

            ' Configura Botões
            ' ----------------
            Call Controla_Botoes(4)

            ' Fecha Formulario
            ' ----------------
            Me.Close()

        Catch Exc As Exception

            ' CancelUpdate needs a current row, hence the BOF and EOF checks. It drops the pending
            ' field values so a later Update on this recordset does not commit a half-filled edit.
            If Tb_DadosAdicionais.State = 1 AndAlso Not Tb_DadosAdicionais.BOF AndAlso Not Tb_DadosAdicionais.EOF Then Tb_DadosAdicionais.CancelUpdate()

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Localizar
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Localizar()

        ' The screen is reset first because each box below is only assigned when its column holds
        ' a valid value. Without the reset, a NULL column would leave the previous text on screen.
        Try

            ' Limpa Text Box
            ' --------------
            Call Type_Cast(Me)

            ' Muda Status
            ' -----------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            '///  Abre Recordset
            ' Loading -----------
            Call Loading_Inicia(0)
            With Me.Tb_DadosAdicionais
                ' ADO raises an error when Open is called on an open recordset, so any earlier
                ' result is closed first.
                If .State = 1 Then .Close()

                Dim SQL As String = "SELECT * FROM " & _
                                    "       DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                                    "WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                ' Codigo_Pesquisado must hold a number. Empty or non-numeric text produces invalid
                ' SQL and lands in the Catch.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The global is reset to 0, so a later call that forgets to set it looks up CD_ID
                ' = 0 instead of repeating this ID.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' With the client cursor set in Load, RecordCount is the real row count and not
                ' -1.
                If .RecordCount > 0 Then

                    ' For example, a NULL DT_COMPRA fails IsDate and leaves the box as Type_Cast
                    ' set it. Carrega_Dados_Cabecalho may then fill it with the emission date.
                    If IsDate(.Fields("DT_COMPRA").Value) = True Then
                        txt_DtCompra.Text = (.Fields("DT_COMPRA").Value)
                    End If

                    If IsDate(.Fields("DT_GARANTIA").Value) = True Then
                        txt_DtGarantia.Text = (.Fields("DT_GARANTIA").Value)
                    End If

                    If IsNumeric(.Fields("NR_VIDA_UTIL_MESES").Value) = True Then
                        txt_VidaUtil.Text = (.Fields("NR_VIDA_UTIL_MESES").Value)
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        lbl_DtCadastro.Text = (.Fields("DT_CADASTRO").Value)
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        lbl_DtAtualizacao.Text = (.Fields("DT_ATUALIZACAO").Value)
                    End If

                    '
                    ' Atualiza Relacionamentos
                    '
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    ' Login names come from the view. A NULL login leaves the label unchanged.
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                        lbl_Usuario.Text = (.Fields("DS_LOGIN").Value)
                    End If

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                        lbl_UsuarioAt.Text = (.Fields("DS_LOGINAT").Value)
                    End If

                Else

                    ' Variavel de Mensagem
                    ' --------------------
                    MsgBox("Nenhum Registro Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    ' The loading indicator is ended here because the early exit skips the
                    ' Loading_Fim further down.
                    Call Loading_Fim(0)

                    ' The form closes whichever caller reached this point: Load, Cancelar or
                    ' Gravar.
                    Me.Close()
                    Exit Sub

                End If

            End With

            ' After loading, the header labels and the default purchase date are applied over the
            ' record, and then the edit buttons are set.
            Call Loading_Fim(0)

            ' Carrega Dados de Cabeçalho
            ' --------------------------
            Call Carrega_Dados_Cabecalho()

            ' Configura Botões
            ' ----------------
            Call Controla_Botoes(3)

            ' Pronto
            ' ------
            frm_Principal.st_Status.Text = "Pronto."

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: Carrega_Dados_Cabecalho
    ' Data:         Quinta-feira, 18 de Dezembro de 2008
    '--------------------------------------------------------------------------------------------------------------
    Private Sub Carrega_Dados_Cabecalho()

        ' Reads the default instances of the item and invoice forms, so those must be loaded and
        ' filled for the labels and the date default to mean anything.
        Try

            '
            ' Transfere as Informações do Tab Controle para os campos da String
            '
            lbl_ID.Text = frm_NotaFiscal_Entrada_Itens.lbl_ID.Text
            ' lbl_Cod receives the product code typed on the item form, and
            ' btn_Historico_Alteracoes checks this label before opening the log.
            lbl_Cod.Text = frm_NotaFiscal_Entrada_Itens.txt_Produto.Text
            lbl_Item.Text = frm_NotaFiscal_Entrada_Itens.ed_Item.Text
            lbl_Produto.Text = frm_NotaFiscal_Entrada_Itens.lbl_Produto.Text

            ' The emission date is used only when the box lacks a valid date. For example, a
            ' record with NULL DT_COMPRA shows the invoice date, while a stored date is kept.
            If Not IsDate(txt_DtCompra.Text) Then
                txt_DtCompra.Text = frm_NotaFiscal_Entrada.txt_DtEmissao.Text
            End If

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_FormClosed
    ' Data:         14/12/2024 21:26:19
    '--------------------------------------------------------------------------------------------------------------
    Private Sub frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            '
            ' Objeto de Grade de Itens
            '
            If (Tb_DadosAdicionais.State = 1) Then Tb_DadosAdicionais.Close()
            ' Each recordset is closed only when open (State 1) before its reference is dropped,
            ' since Close on a closed recordset raises an error.
            Tb_DadosAdicionais = Nothing

            '
            ' Permissão de usuários
            '
            If (TbPermissoes.State = 1) Then TbPermissoes.Close()
            TbPermissoes = Nothing

            '
            ' Limpa Formulário da Memória
            '
            Call Libera_Form(Me)

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_KeyDown
    ' Data:         14/12/2024 21:13:01
    '--------------------------------------------------------------------------------------------------------------
    Private Sub frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            '
            ' Comandos Teclado do Leitor
            '
            ' ------------------------------------ [Tecla Salvamento]
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                ' e.Handled stays False in every branch, so the key still reaches the focused
                ' control.
                e.Handled = False
                Call Gravar(0)
                '
                ' ------------------------------------ [Tecla Edição]
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                '
                ' ------------------------------------ [Cancelar]
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the purchase date first when it is enabled, and then the record
                ' is reloaded or reset.
                If (Me.txt_DtCompra.Enabled = True) Then Me.txt_DtCompra.Focus()
                Call Cancelar()
                '
                ' ------------------------------------ [Tecla Informações Tab Controls]
                '
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Receives both the table name and the view name that this form reads from.
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS")
                '
                ' ------------------------------------ [Tecla Sair]
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                '
            End If

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_KeyPress
    ' Data:         14/12/2024 21:19:01
    '--------------------------------------------------------------------------------------------------------------
    Private Sub frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Enter_Tab receives every key press on the form along with its event arguments.
            Call Enter_Tab(Me, e)

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Editar_Click
    ' Data:         Sexta-feira, 27 de Fevereiro de 2009
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            ' Busca_Descricao_Tecla turns the key code into a SendKeys name wrapped in braces. The
            ' simulated key reaches the form's KeyDown handler, so a click goes through the same
            ' guards as the shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Salvar_Click
    ' Data:         Sexta-feira, 27 de Fevereiro de 2009
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            ' Same route as Editar: the click becomes the save shortcut and KeyDown calls Gravar,
            ' whose own guard checks Salvar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Cancelar_Click
    ' Data:         Sexta-feira, 27 de Fevereiro de 2009
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            ' Routed through KeyDown, which moves focus to the purchase date before calling
            ' Cancelar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Ajuda_Click
    ' Data:         Sexta-feira, 27 de Fevereiro de 2009
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Informacao_Click
    ' Data:         Sexta-feira, 27 de Fevereiro de 2009
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            ' Becomes the info shortcut, which KeyDown turns into an Informacao_Tabelas call.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Sair_Click
    ' Data:         Sexta-feira, 27 de Fevereiro de 2009
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            ' Becomes the exit shortcut, so closing still runs the FormClosing save prompt and
            ' error check.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_Load
    ' Data:         Segunda-feira, 23 de Junho de 2014
    '--------------------------------------------------------------------------------------------------------------
    Private Sub frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Order matters: permissions are read before Localizar, because Localizar ends in
        ' Controla_Botoes, which reads TbPermissoes.
        Try

            '
            ' Permissão de Usuário
            '
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            ' Dicas de Objetos
            ' ----------------
            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            ' Carrega Imagens
            ' ---------------
            Call Carrega_Imagens()

            ' Carrega Configurações Form
            ' --------------------------
            Call Carrega_Configuracoes_Formulario(Me)

            ' Cria_TxtFoco is called after the saved form configuration has been applied.
            Call Cria_TxtFoco(Me)

            '///  Configura Recordset
            With Tb_DadosAdicionais

                ' Later Open calls in Localizar and Gravar pass no connection and rely on this
                ' one. The client cursor is what gives RecordCount a real value.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            '
            ' Carrega Dados Entidade
            ' 
            Call Carrega_Dados_Cabecalho()

            ' Localiza Registro
            ' -----------------
            Codigo_Pesquisado = lbl_ID.Text
            ' The header must be copied first, because lbl_ID, filled by Carrega_Dados_Cabecalho,
            ' supplies the key Localizar searches for.
            Call Localizar()
            ' The loaded screen is the baseline that the save compares for the change log.
            Vetor_Dados_Anterior = Carrega_Vetor_Dados_Tela(Me)

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_FormClosing
    ' Data:         Segunda-feira, 23 de Junho de 2014
    '--------------------------------------------------------------------------------------------------------------
    Private Sub frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            ' Only users with change rights get the save prompt and the error check. Everyone else
            ' closes without either.
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then

                ' A disabled Editar means the record is in edit mode with possibly unsaved
                ' changes.
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?",
                                       MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        ' Cancel keeps the form open with the typed values intact.
                        Case MsgBoxResult.Cancel
                            '
                            ' ---------------- [CANCELAR]
                            e.Cancel = True
                            Exit Sub
                            ' ---------------- [SIM]
                        Case MsgBoxResult.Yes
                            ' On success Gravar reloads the record, logs the changes and calls
                            ' Close itself. If it fails, the error check below still decides
                            ' whether the form closes.
                            Gravar(0)
                            ' ---------------- [NÃO]
                        Case MsgBoxResult.No

                            '
                            ' Limpa Provider de Erros
                            '
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed right away
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select

                End If

                '
                ' Verifica se ainda contém erros nas validações
                '
                frm_Principal.ErrorProvider.Clear()
                ' e.Cancel is overwritten with this result, so validation marks left on controls
                ' keep the form open even after Yes or No.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_Shown
    ' Data:         14/12/2024 22:56:19
    '--------------------------------------------------------------------------------------------------------------
    Private Sub frm_NotaFiscal_Entrada_Itens_Dados_Adicionais_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Runs on Shown, after Load has finished, so the maximized state applies to the already
        ' built form.
        Me.WindowState = FormWindowState.Maximized

    End Sub

    '--------------------------------------------------------------------------------------------------------------
    ' Procedimento: btn_Historico_Alteracoes_Click
    ' Data:         Terça-feira, 20 de Agosto de 2019
    '--------------------------------------------------------------------------------------------------------------
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The log search opens only when lbl_Cod holds a number. An empty or text code does
        ' nothing.
        If IsNumeric(Me.lbl_Cod.Text) Then

            ' Chama Procedimento de Pesquisa
            ' ------------------------------
            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name just before the change-log search opens.
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        Else

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Despite the txt_DtRecebimento name, these handlers serve txt_DtCompra, as their Handles
    ''' clauses show.
    ''' </summary>
    Private Sub txt_DtRecebimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCompra.GotFocus
        Call ComFocus(Me, txt_DtCompra, "Data da Compra.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCompra.LostFocus
        Call SemFocus(Me, txt_DtCompra, 1)
    End Sub

    Private Sub txt_DtRecebimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtCompra.KeyPress
        ' Numeros receives the typed character's code, and its return value replaces the character
        ' that reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtRecebimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtCompra.Validating

        Try

            If Trim(txt_DtCompra.Text) <> "" Then
                ' When Format_Data returns False, cancelling the event keeps focus in the box
                ' until the date is corrected.
                If Format_Data(txt_DtCompra, txt_DtCompra.Text) = False Then
                    e.Cancel = True
                End If
            Else
                ' A blank purchase date is accepted. Provider_Erro is called for the box with an
                ' empty message.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtCompra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VidaUtil_GotFocus(sender As Object, e As EventArgs) Handles txt_VidaUtil.GotFocus
        Call ComFocus(Me, txt_VidaUtil, "Tempo de Vida Útil.", 0)
    End Sub

    Private Sub txt_VidaUtil_LostFocus(sender As Object, e As EventArgs) Handles txt_VidaUtil.LostFocus
        Call SemFocus(Me, txt_VidaUtil, 1)
    End Sub

    Private Sub txt_VidaUtil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VidaUtil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_vidaUtil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VidaUtil.Validating
        Try

            ' Non-numeric text, including an empty box, becomes 0 before formatting.
            If IsNumeric(txt_VidaUtil.Text) = False Then
                txt_VidaUtil.Text = 0
            End If

            ' The "#0" format prints a whole number, so "007" becomes "7" and the 0 set above
            ' becomes "0".
            txt_VidaUtil.Text = Format(CDbl(txt_VidaUtil.Text), "#0")

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_VidaUtil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VidaUtil.KeyDown

        ' Any Ctrl combination is ignored here, so Ctrl+Enter never prompts.
        If e.Modifiers = Keys.Control Then Exit Sub

        If e.KeyCode = Keys.Enter Then
            ' DefaultButton2 makes No the default answer, so a second Enter does not save by
            ' accident.
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.YesNo Or
                                                 MsgBoxStyle.DefaultButton2 Or
                                                 MsgBoxStyle.Question,
                      My.Application.Info.Title) = MsgBoxResult.Yes Then

                ' Gravar still applies its own guards, so this does nothing when Salvar is
                ' disabled.
                Call Gravar(0)

            End If
        End If


    End Sub

    Private Sub txt_DtGarantia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtGarantia.GotFocus
        Call ComFocus(Me, txt_DtGarantia, "Data de Garantia.", 0)
    End Sub

    Private Sub txt_DtGarantia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtGarantia.LostFocus
        Call SemFocus(Me, txt_DtGarantia, 1)
    End Sub

    Private Sub txt_DtGarantia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtGarantia.KeyPress
        ' Same character filter as the other boxes: Numeros maps each typed code before it reaches
        ' the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtGarantia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtGarantia.Validating

        Try

            If Trim(txt_DtGarantia.Text) <> "" Then
                ' A warranty date Format_Data rejects keeps focus in the box. A blank one is
                ' accepted, and Gravar stores it as NULL.
                If Format_Data(txt_DtGarantia, txt_DtGarantia.Text) = False Then
                    e.Cancel = True
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtGarantia, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception

            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
