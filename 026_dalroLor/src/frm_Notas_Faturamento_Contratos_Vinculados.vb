' Edits the contracts linked to one billing entry: the form lists every linked contract for the
' entry's CD_LANCAMENTO in a grid and edits one row at a time, each row identified by CD_ID and
' numbered by CD_ITEM. The entry number and client are copied from whichever billing form opened
' this one, recorded in frm_Detalhamento at load. Toolbar buttons only send their configured keys,
' so every action (new, save, edit, delete, cancel, print) runs through the form's KeyDown
' handler. Controla_Botoes turns the TbPermissoes row into an insert, edit or view state. Each
' move into the view state compares the screen against a snapshot to write the change log.
' TbEntidades_Dependentes holds the record being edited and is shared by Localizar, Gravar and
' Novo.
Imports ADODB.DataTypeEnum
Imports ADODB.CursorLocationEnum

Public Class frm_Notas_Faturamento_Contratos_Vinculados
    ''' <summary>
    ''' Recordset for the linked-contract row being edited; Localizar fills it from the SEL_ view,
    ''' Gravar adds or updates through it, and Novo(2) closes it so the next save starts from an
    ''' empty structure.
    ''' </summary>
    Dim TbEntidades_Dependentes As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TbEntidades As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Permission row for this form and user; Controla_Botoes, Relatorio and FormClosing read its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, so it must be loaded before any of them run.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    Dim Linha_Atual As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Name of the form that opened this one, copied from the shared frm_Nome at load because this
    ''' form later overwrites frm_Nome itself before opening search windows.
    ''' </summary>
    Dim frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots used for the change log: Atual is taken when the form enters the view
    ''' state, Anterior keeps the previous one, and a length of 1 means no real snapshot has been
    ''' taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Parses a code field as a whole number in the invariant culture; NumberStyles.Integer allows
    ''' surrounding spaces and a leading sign, so " 42" gives 42 and "-7" gives -7, while "", "4.2"
    ''' or "1.000" throw, and the caller's Catch then reports the error.
    ''' </summary>
    Private Function Valor_Codigo(ByVal Texto As String) As Long
        Return Long.Parse(Texto, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Reads the permission row for this form name and the current user into TbPermissoes, and
    ''' appends " - SOMENTE LEITURA" to the title when include, delete and alter are all false.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is the ADODB client-side cursor, which lets RecordCount return
                ' a real count after Open.
                .CursorLocation = 3
            End With
            Dim Vsql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Vsql)
            Vsql = String.Empty
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed index, so the list
    ''' order there decides which icon each button shows.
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
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images.Item(135)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the form into a state chosen by Comando: 1 prepares a new entry, 3 unlocks the loaded
    ''' record for editing, and 4 is the read-only view after a load or save; any other value
    ''' changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' With no include, delete or alter right the form stays locked whatever Comando asks
            ' for, and the Select below is skipped.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' Without the include right the fields stay locked, but Novo and Editar are
                    ' still disabled, so the user can only cancel or leave.
                    Case 1 'INCLUSAO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to length 1 makes the next view-state pass skip
                        ' the change log, because a freshly inserted record has no earlier screen
                        ' to compare with.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Contrato.Enabled Then
                            txt_Contrato.Focus()
                        End If
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' Without the alter right this case changes nothing, so the form stays in the
                    ' view state.
                    Case 3 'ALTERACAO
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' View state: fields locked, only New and Edit may be enabled, and the audit
                    ' step below runs.
                    Case 4
                        Habilita_Campo(2, Me)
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
                        ' Example: on a form's first load Anterior has length 1, so nothing is
                        ' logged and Anterior takes the new snapshot; after the user edits and
                        ' saves, Localizar returns here, the new Atual is compared with that
                        ' Anterior, and the differences are written against lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)                               'CARREGA OS DADOS ATUAIS PARA O VETOR ATUAL
                        If Vetor_Dados_Anterior.Length > 1 Then                                        'O PRIMEIRO CARREGAMENTO DO FORMULÁRIO  GERA UM ERRO EM VIRTUA DA FUNÇÃO
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior) 'CHAMA A FUNÇÃO QUE IRÁ PERCORRER TODOS OS OBJETOS  DA TELA PARA REALIZAR O LOG DE ALETRAÇÕES
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the current entry's linked contracts. An unsaved record is saved first, and printing
    ''' stops if no CD_ID comes back. A saved record that is open for editing (Edit disabled) is
    ''' offered a save when the user has the alter right.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered by the entry number, not by the single row, so it covers all
            ' linked contracts of the CD_LANCAMENTO.
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS.CD_LANCAMENTO} = " & Valor_Codigo(ed_Lancamento.Text)

            Centra_Relatorio("rel_Entidades_FrPagto_Autorizadas.lay", "DADOS FR. PAGTOS. AUTORIZADAS.", "Relatório de Fr. Pagtos. Autorizadas")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless Edit is enabled, which Controla_Botoes only allows in the view state
    ''' with the alter right.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Controla_Botoes(3)
            If txt_Contrato.Enabled Then
                txt_Contrato.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Discards unsaved edits: a saved record is reloaded from the database through Localizar,
    ''' while an unsaved one is cleared by Type_Cast and reset to the insert state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the loaded row after confirmation, or, for a record not yet saved, only asks whether
    ''' to abandon the entry. Either way the grid is then reloaded and the form starts a new entry
    ''' with its recordset closed.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Dependente : " & txt_Contrato.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Loading_Inicia(False)
                    ' The row is deleted by entry and item number rather than by CD_ID, so ed_Item
                    ' must still hold the loaded row's CD_ITEM at this point.
                    Deleta_Dados("TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", "(CD_LANCAMENTO = " & Valor_Codigo(ed_Lancamento.Text) & ") AND (CD_ITEM = " & Valor_Codigo(ed_Item.Text) & ")")
                    Linha_Atual -= 1
                    ' Renumbers the remaining items so CD_ITEM stays consecutive from 1 after the
                    ' gap left by the delete.
                    Atualiza_Item()
                Else
                    Exit Sub
                End If
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
            Carrega_Totais_Itens()
            Novo(2)
            If txt_Contrato.Enabled Then
                txt_Contrato.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the screen. It inserts when lbl_ID is not numeric and updates the loaded
    ''' row otherwise. It then reloads the saved row through Localizar, which puts the form back in
    ''' the view state. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Sending TAB moves focus off the current field so its Validating handler can flag
            ' errors before the ErrorProvider check below.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            '----------------------------------------------------------------------------------------------------------------------'
            'VALIDACAO DOS CAMPOS NÃO PREENCHIDOS
            '----------------------------------------------------------------------------------------------------------------------'
            If Not IsNumeric(txt_Contrato.Text) Then
                ' A missing contract code is flagged here as well as in Validating, because the
                ' field may never have received focus.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            '----------------------------------------------------------------------------------------------------------------------'
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' 48 is the exclamation-icon MsgBox style; the save stops and focus goes to the
                ' first flagged control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            Dim Vsql As String = ""
            With TbEntidades_Dependentes
                ' State 0 means closed: opening with CD_ID = 0 returns no rows but gives the field
                ' structure AddNew needs. Open(…, 2, 2) asks ADODB for a dynamic cursor with
                ' pessimistic locking.
                If .State = 0 Then
                    Vsql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS WHERE (CD_ID = 0)"
                    .Open(Vsql, , 2, 2)
                    Vsql = String.Empty
                ElseIf IsNumeric(lbl_ID.Text) = False Then
                    .Close()
                    Vsql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS WHERE (CD_ID = 0)"
                    .Open(Vsql, , 2, 2)
                    Vsql = String.Empty
                End If
                ' New row: CD_USUARIO records the creator, and the item number comes from
                ' Busca_MaxItem within this entry. For an existing record the fields below
                ' overwrite the row Localizar left current.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", "CD_LANCAMENTO = " & Valor_Codigo(ed_Lancamento.Text))
                End If
                ' CD_USUARIOAT and DT_ATUALIZACAO are written on every save, insert or update,
                ' with the time taken from the server rather than the workstation.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_CONTRATO").Value = txt_Contrato.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert, the new CD_ID is read back from the recordset; both branches reload
            ' the row so the screen shows the server's view columns and the buttons return to the
            ' view state.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()

            Else
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            End If
            ' When the shared X_Novo_Registro_Item option is on, the New key is sent so a fresh
            ' entry starts right after each save.
            If X_Novo_Registro_Item = True Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Drops a pending AddNew or field changes only when the recordset is open and
            ' positioned on a row, so a failed save does not leave edits queued on the shared
            ' recordset.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose CD_ID is in the shared Codigo_Pesquisado into the fields and labels,
    ''' then refreshes the header, grid and button state. A value of 0 means nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado is reset to 0 right after the query, so a repeated call without a
            ' new code returns here at once.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            ' Type_Cast clears the screen first, so fields whose database value is null stay empty
            ' instead of keeping the previous record's data.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)

            With TbEntidades_Dependentes
                Dim Vsql As String
                If .State = 1 Then
                    .Close()
                End If
                ' Reads from the SEL_ view rather than the table because the view also carries the
                ' login names and the contract's entity description shown below.
                Vsql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Vsql, , 2, 2)
                Codigo_Pesquisado = 0
                Vsql = String.Empty

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ID").Value) Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If
                    If IsNumeric(.Fields("CD_ITEM").Value) Then
                        ed_Item.Text = .Fields("CD_ITEM").Value
                    End If
                    If IsNumeric(.Fields("CD_CONTRATO").Value) Then
                        txt_Contrato.Text = .Fields("CD_CONTRATO").Value
                    End If

                    If IsDate(.Fields("DT_CADASTRO").Value) Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    End If

                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    End If

                    If IsDBNull(.Fields("DS_ENTIDADE_CONTRATO").Value) = False Then
                        lbl_Contrato.Text = .Fields("DS_ENTIDADE_CONTRATO").Value
                    End If

                End If
            End With
            ' Stores the focused control's loaded text in txt_DescCampo, which
            ' txt_Contrato_Validating compares against to skip a lookup when the value has not
            ' changed.
            If Not Me.ActiveControl Is Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If
            ' Order matters: the header fills ed_Lancamento before the grid query uses it, and
            ' Controla_Botoes(4) runs last so its snapshot captures the fully loaded screen.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new entry. Comando 0 is a user request: it obeys the New button's state and offers
    ''' to save an open edit. Comando 2 follows a delete and closes the shared recordset. Any other
    ''' value skips both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' Edit is disabled only while a record is being inserted or edited, which is when
                ' unsaved changes may exist.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                ' Closing the recordset forces Gravar to reopen it empty on the next save instead
                ' of updating the deleted row.
                If TbEntidades_Dependentes.State = 1 Then
                    TbEntidades_Dependentes.Close()
                End If

            End If
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the entry number and client from the billing form recorded at load; for any other
    ''' caller these fields keep whatever they already hold.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            Select Case frm_Detalhamento
                Case "frm_Notas_Faturamento"
                    ed_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
                    ed_Entidade.Text = frm_Notas_Faturamento.txt_Cliente.Text
                    lbl_Entidade.Text = frm_Notas_Faturamento.lbl_Cliente.Text
                Case "frm_Notas_Faturamento_NFSe"
                    ed_Lancamento.Text = frm_Notas_Faturamento_NFSe.lbl_Cod.Text
                    ed_Entidade.Text = frm_Notas_Faturamento_NFSe.txt_Cliente.Text
                    lbl_Entidade.Text = frm_Notas_Faturamento_NFSe.lbl_Cliente.Text
            End Select
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the item grid and reapplies field formatting; used after loads, saves and deletes.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only updates the status bar text; it is called wherever formatting would need to be
    ''' reapplied.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the grid to every linked contract of the current entry in CD_ITEM order, then selects
    ''' the row matching ed_Item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Data As New DataSet
            Dim bsData As New BindingSource

            Dim Vsql As String = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS WHERE (CD_LANCAMENTO = " & Valor_Codigo(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(Vsql, Data, "SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", 0)

            bsData.DataSource = Data
            bsData.DataMember = Data.Tables("SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS").TableName

            dgv_Detalhamento.DataSource = bsData

            ' Example: with 3 rows and ed_Item "2" the row at index 1 is selected; with ed_Item
            ' "5", beyond the row count, the last row (index 2) is selected. A non-numeric ed_Item
            ' leaves nothing selected.
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If
            Loading_Fim(False)
            Vsql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the entry's items as 1, 2, 3… in their current CD_ITEM order, one UPDATE per row.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbLocal As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Sql As String
            With TbLocal
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            Dim Lancamento As Long = Valor_Codigo(ed_Lancamento.Text)
            Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS WHERE (CD_LANCAMENTO = " & Lancamento & ") ORDER BY CD_ITEM"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbLocal, Sql)
            Sql = String.Empty
            ' Example: after item 2 of items 1, 3 and 4 is deleted, 1 stays 1, 3 becomes 2 and 4
            ' becomes 3. Each UPDATE matches on the CD_ITEM value read when the recordset was
            ' opened.
            If TbLocal.RecordCount > 0 Then
                Dim x As Integer = 1
                TbLocal.MoveFirst()
                While Not TbLocal.EOF
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS SET CD_ITEM = " & x & " WHERE (CD_LANCAMENTO = " & Lancamento & ") AND (CD_ITEM = " & TbLocal.Fields("CD_ITEM").Value & ")")
                    x += 1
                    TbLocal.MoveNext()
                End While
            End If
            TbLocal.Close()
            TbLocal = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Centers the first column header and turns off automatic column creation before the grid is
    ''' first bound, so binding keeps the designer's columns instead of adding one per query field.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the branch's unit-price decimal count. A non-numeric value falls back to 2, and when
    ''' no branch row exists the field keeps its default of 0.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()
            Dim Tabela As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Sql As String
            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            Sql = "SELECT " & _
                  "NR_CASAS_DECIMAIS_VALOR_UNITARIO " & _
                  "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                  "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Sql)
            Sql = String.Empty
            If Tabela.RecordCount > 0 Then
                If IsNumeric(Tabela.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = Tabela.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If
            Tabela.Close()
            Tabela = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Closes whichever recordsets are still open before releasing them, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Contratos_Vinculados_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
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
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for the form's actions. Each configured key, pressed without Shift, runs
    ''' one action, and the toolbar buttons arrive here too by sending the same keys.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Contratos_Vinculados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Contrato.Enabled Then
                    txt_Contrato.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the contract field before Cancelar so that field's Validating and
                ' LostFocus handlers run while the old values are still on screen.
                If txt_Contrato.Enabled Then
                    txt_Contrato.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", "SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Passes each key press to Enter_Tab for the whole form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Contratos_Vinculados_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' When opened by a register form with a code to show, the record is loaded and the window is
    ''' left at its current size; otherwise the form is maximized.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Contratos_Vinculados_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Load order matters: permissions come first because Controla_Botoes reads them, the caller
    ''' name is copied before frm_Nome can change, and both recordsets get client-side cursors
    ''' before anything opens them.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Contratos_Vinculados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            frm_Detalhamento = frm_Nome
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Filial()
            Cria_TxtFoco(Me)
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            ' Starts the form in the insert state; with Comando 0 this obeys the New button's
            ' current state.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Asks about unsaved work only for users with the alter right while a record is open for
    ''' editing; other users close without a prompt.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Contratos_Vinculados_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If (TbPermissoes.Fields("X_Alterar").Value = True) Then
                If btn_Editar.Enabled = False Then
                    ' 547 combines the Yes/No/Cancel buttons, the question icon and the third
                    ' button as default, so pressing Enter cancels the close.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", 547, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form is disposed directly
                                ' after the user declines to save.
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' A save that left validation errors flagged keeps the form open; after No the
                ' errors were just cleared, so the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button sends its configured key so the click runs through the same KeyDown
    ''' handler as the keyboard shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the double-clicked row: its CD_ID goes into the shared Codigo_Pesquisado for
    ''' Localizar, and its index is kept in Linha_Atual.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The change-log search is only offered for a saved record; frm_Nome is set to this form's
    ''' name before it opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False)
        End If
    End Sub
    Private Sub txt_Contrato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contrato.GotFocus
        ComFocus(Me, txt_Contrato, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_Contrato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Contrato.LostFocus
        SemFocus(Me, txt_Contrato, 1)
    End Sub
    ''' <summary>
    ''' The configured search key opens the contract search window, the same as clicking its button.
    ''' </summary>
    Private Sub txt_Contrato_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Contrato.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Contrato_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Contrato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Contrato.KeyPress
        ' Each typed character code is passed through Numeros, and the character it returns
        ' replaces the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks the contract code when the field loses focus and shows the contract's entity name. An
    ''' unknown or inactive code cancels the focus change. An empty or non-numeric code is only
    ''' flagged, and focus may still leave.
    ''' </summary>
    Private Sub txt_Contrato_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Contrato.Validating
        Try
            If txt_Contrato.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Contrato.Text = ""
            Else
                ' The text equals the value loaded with the record, so the lookup and its label
                ' are already current.
                If txt_Contrato.Text = txt_DescCampo Then
                    Exit Sub
                End If
                If IsNumeric(txt_Contrato.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    System.Windows.Forms.Application.DoEvents()
                    Dim TbLocal As ADODB.Recordset = New ADODB.RecordsetClass
                    Dim Vsql As String
                    With TbLocal
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                    End With
                    ' Only contracts with X_ATIVO = 1 count as valid, so an inactive contract code
                    ' is rejected the same as a missing one.
                    Vsql = "SELECT DS_ENTIDADE FROM DBO.SEL_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & txt_Contrato.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbLocal, Vsql)
                    Vsql = String.Empty
                    If TbLocal.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Contrato.Text = TbLocal.Fields("DS_ENTIDADE").Value
                        ' Setting an empty message on the ErrorProvider clears the earlier error
                        ' on this field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    TbLocal.Close()
                    TbLocal = Nothing
                Else
                    lbl_Contrato.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Records this form in frm_Nome and opens the contract search filtered for
    ''' frm_Contratos_Gestao.
    ''' </summary>
    Private Sub btn_Contrato_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Contrato.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every linked contract shown in the grid, one delete per row by CD_ID, after a single
    ''' confirmation, then reloads the grid and starts a new entry.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            Dim Cont As Integer
            If dgv_Detalhamento.RowCount > 0 Then
                If MsgBox("Confirma Exclusão de Todas os Contratos Vinculados?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    For Cont = 0 To dgv_Detalhamento.RowCount - 1
                        st_Status.Text = "Aguarde... Excluíndo Dados."
                        System.Windows.Forms.Application.DoEvents()

                        ' The grid keeps its old binding until Carrega_Totais_Itens runs after the
                        ' loop, so every row index still points at a row from the original list.
                        Deleta_Dados("TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS", "(CD_ID = " & dgv_Detalhamento.Rows(Cont).Cells("CD_ID").Value & ")")
                    Next
                    MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", 64, My.Application.Info.Title)
                    Carrega_Totais_Itens()
                    Novo(2)
                    If txt_Contrato.Enabled Then
                        txt_Contrato.Focus()
                    End If
                    st_Status.Text = "Pronto."
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
