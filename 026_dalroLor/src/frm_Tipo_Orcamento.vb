' Maintains budget-type records in TBL_TIPO_ORCAMENTO: the user creates, edits, deletes, searches
' and prints a row holding a description, a default freight value, a transfer-invoice flag, a
' simple-remittance nature code and a service-type code. Most toolbar buttons only send
' keystrokes, so the main actions pass through the form's KeyDown dispatcher to Novo, Gravar,
' Localizar, Alterar, Excluir, Cancelar or Relatorio. Localizar loads a row into the shared
' recordset and ends in Controla_Botoes(4), which sets browse mode and logs changes by comparing
' screen snapshots. Permission flags read at load limit what Controla_Botoes enables. Globals such
' as Codigo_Pesquisado, frm_Nome and txt_DescCampo pass values between this form, the search forms
' and the validators.
Option Explicit On
Imports ADODB
Imports nMivorio.TabOrder
Imports nMivorio.TabOrder.TabOrderManager

Public Class frm_Tipo_Orcamento

#Region "Constantes e Variáveis"
    ''' <summary>
    ''' Holds the record on screen. Localizar opens it on the SEL_TIPO_ORCAMENTO view and Gravar
    ''' writes through it, so an update relies on it still being open from the last Localizar.
    ''' Novo(2) and FormClosed close it, after which Gravar reopens it on an empty query for an
    ''' insert.
    ''' </summary>
    Dim TbTipo_Orcamento As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled at load. Controla_Botoes,
    ''' Relatorio, FormClosing and KeyDown read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags from
    ''' the current row, so it must be loaded before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values, taken each time a record reaches browse mode. It is compared
    ''' with the previous snapshot to write the change log.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous browse state. It is reset to a single element for a new record,
    ''' and a length of 1 or less is what tells Controla_Botoes(4) that there is nothing earlier to
    ''' compare against.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
#End Region

#Region "Rotinas"

    ''' <summary>
    ''' Opens the permission view filtered by this form's Name and the user code. When inclusion,
    ''' deletion and alteration are all false, it appends " - SOMENTE LEITURA" to the caption.
    ''' Errors go to Trata_Erros with the method name rather than being rethrown, which is the
    ''' pattern used throughout this form.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' Long steps write a status message and call Application.DoEvents, so the main form
            ' repaints the message before the work holds the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            ' Each button takes a fixed index from the main form's shared image list, so
            ' reordering that list changes these icons. Index 96 must exist, or the out-of-range
            ' error ends up in the catch.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 prepares a new record, 3 enters editing and 4 is
    ''' browse after a record is loaded. Other values change only the status text and the warning
    ''' label. When the user has none of the three permissions, the read-only branch wins whatever
    ''' the mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        'Foi incluida a opcao de "SOMENTE LEITURA"
        'Se nao tiver quaisquer Permissoes, ele exibe a tela para o usuario 
        'porem com apenas a opcao de visualizar, nao podendo manipular coisa nenhuma
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only: Habilita_Campo mode 2 is the same call used for browse mode, and all four
            ' data-changing buttons stay off whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Habilita Campos para Digitação de um Novo Registro
                        ' Without inclusion rights the new-record screen still opens, but with
                        ' fields locked and no Save, so the form only shows blanks.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled on a new record because, when lbl_Cod holds no
                            ' number, Excluir asks "Cancelar Cadastro?" and resets the form
                            ' instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element marks that no record has been
                        ' loaded. The next Controla_Botoes(4) therefore writes no change log for
                        ' this new record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        Call Formata_Campos()
                        ' txt_Codigo gets the next code from Busca_MaxItem for display only.
                        ' Gravar decides between insert and update from lbl_Cod, not from this
                        ' box.
                        txt_Codigo.Text = Busca_MaxItem("CD_TIPO_ORCAMENTO", "TBL_TIPO_ORCAMENTO")
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alteration rights this case changes nothing, so Alterar leaves
                        ' the form in browse mode.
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
                    ' Browse mode: fields are locked, Save, Delete and Cancel are off, and New and
                    ' Edit follow their permission flags.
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
                        ' Change log example: loading record 5 finds a one-element previous
                        ' snapshot, so nothing is logged and snapshot A becomes the baseline.
                        ' After an edit and save, Gravar's Localizar brings the form back here
                        ' with snapshot B. Because A has more than one element,
                        ' Grava_Vetor_Dados_Tela records B against A for lbl_Cod 5.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Not Vetor_Dados_Anterior.Length <= 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_ORCAMENTO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            'texto aviso natureza de estoque ? debitar sim / não
            lbl_descricaoAtencaoNatureza.Visible = True
            lbl_descricaoAtencaoNatureza.Enabled = True
            lbl_descricaoAtencaoNatureza.Text = "[Atenção! Validação de estoque será controlado pela Natureza Estoque informada.]"

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the record on screen. An unsaved new record is saved first, and printing stops if
    ''' that save did not produce a code. For an existing record being edited by a user with
    ''' alteration rights, an optional save is offered first, so the report can reflect what is on
    ''' screen.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' btn_Editar being disabled means the form is in editing mode, because
                ' Controla_Botoes(3) turned it off.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Restricts the report to this record; for example, lbl_Cod 12 gives
            ' "{SEL_TIPO_ORCAMENTO.CD_TIPO_ORCAMENTO} = 12".
            Ds_Formula_Relatorio = "{SEL_TIPO_ORCAMENTO.CD_TIPO_ORCAMENTO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Tipo_Orcamento.lay", "RELAÇÃO DE TIPO DE ORÇAMENTO.", "Relatório de Tipo de Orçamento")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enters editing only when Edit is available. The button state doubles as the guard for the
    ''' keyboard shortcut.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)
            If txt_Tipo_Orcamento.Enabled Then txt_Tipo_Orcamento.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database through Localizar; an unsaved
    ''' one is reset to a fresh new-record screen.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current record, or abandons an unsaved one, after a confirmation whose default
    ''' button is No. In both cases Novo(2) follows, which closes the record recordset so the next
    ''' Gravar opens it afresh for an insert.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Departamento : " & txt_Tipo_Orcamento.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, _
                          My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_TIPO_ORCAMENTO", "(CD_TIPO_ORCAMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Novo(2)
            If txt_Tipo_Orcamento.Enabled Then txt_Tipo_Orcamento.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen to TBL_TIPO_ORCAMENTO. It inserts when lbl_Cod is not numeric and otherwise
    ''' updates the open row. It then reloads through Localizar, so the screen, the button state and
    ''' the change log reflect the stored row. Comando is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Tabs out of the current field. Together with the DoEvents below, this lets that
            ' field's Validating handler run before the error check.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            Call Formata_Campos()
            If Trim(txt_Tipo_Orcamento.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "Nome do Departamento é Obrigatório.")

            ' Any control still marked in the shared ErrorProvider blocks the save, whether the
            ' mark came from the check above or from a lookup validator. Focus then goes to a
            ' flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbTipo_Orcamento
                Dim SQL As String = ""
                ' A closed recordset, as after load or Novo(2), is opened on a query that matches
                ' no row, which gives an empty editable set for AddNew. If a record was loaded but
                ' lbl_Cod is no longer numeric (Novo(0) does not close it), the loaded set is
                ' replaced the same way so the new row is not written into it.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    SQL = "SELECT * FROM DBO.TBL_TIPO_ORCAMENTO WHERE (CD_TIPO_ORCAMENTO = 0)"
                    .Open(SQL, , 2, 2)
                    SQL = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    SQL = "SELECT * FROM DBO.TBL_TIPO_ORCAMENTO WHERE (CD_TIPO_ORCAMENTO = 0)"
                    .Open(SQL, , 2, 2)
                    SQL = String.Empty
                End If
                ' The creator user is set only on insert. The updating user and the date are set
                ' on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_TIPO_ORCAMENTO").Value = txt_Tipo_Orcamento.Text
                ' The combo's index is stored as the flag value, so the order of the combo items
                ' must match the stored values. Localizar maps the value back the same way.
                .Fields("X_GERAR_NF_TRANSFERENCIA_AUTOMATICA").Value = cmb_Gerar_NF_Transferencia_Automaticamente.SelectedIndex
                ' CDbl gets numeric text here because Formata_Campos above replaced non-numeric
                ' text with 0.
                .Fields("VL_FRETE").Value = CDbl(txt_VlPadrao_Frete.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' An empty or non-numeric code is stored as NULL rather than 0.
                If IsNumeric(txt_CME.Text) Then
                    .Fields("CD_NATUREZA_SIMPLES_REMESSA").Value = txt_CME.Text
                Else
                    .Fields("CD_NATUREZA_SIMPLES_REMESSA").Value = DBNull.Value
                End If
                If IsNumeric(txtTipoAtendimentoOs.Text) Then
                    .Fields("CD_TIPO_ATENDIMENTO").Value = txtTipoAtendimentoOs.Text
                Else
                    .Fields("CD_TIPO_ATENDIMENTO").Value = DBNull.Value
                End If
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For an insert, the new code is read back from the row just updated.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = TbTipo_Orcamento.Fields("CD_TIPO_ORCAMENTO").Value
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Abandons the pending edit so the recordset is not left mid-update. This is only
            ' attempted when there is a current row.
            If TbTipo_Orcamento.State = 1 AndAlso Not TbTipo_Orcamento.BOF AndAlso Not TbTipo_Orcamento.EOF Then TbTipo_Orcamento.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in the global Codigo_Pesquisado, which callers (search forms,
    ''' Gravar, Cancelar, the code box) set first. Zero means nothing was chosen and leaves the
    ''' screen untouched. The code is reset to 0 once consumed, so a second call without a new code
    ''' does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbTipo_Orcamento
                ' Reopening on the view replaces any insert template or earlier record, and this
                ' open set is what a later Gravar updates.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The view, not the table, supplies the description columns and login names shown
                ' below.
                Dim SQL As String = "SELECT * FROM DBO.SEL_TIPO_ORCAMENTO WHERE (CD_TIPO_ORCAMENTO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , 2, 2)
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' lbl_Cod drives insert versus update, the print filter and deletion. txt_Codigo
                ' is the search box shown to the user.
                If IsNumeric(.Fields("CD_TIPO_ORCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_TIPO_ORCAMENTO").Value

                If IsNumeric(.Fields("CD_TIPO_ORCAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_TIPO_ORCAMENTO").Value
                If IsNumeric(.Fields("VL_FRETE").Value) Then txt_VlPadrao_Frete.Text = .Fields("VL_FRETE").Value
                If Not IsDBNull(.Fields("DS_TIPO_ORCAMENTO").Value) Then txt_Tipo_Orcamento.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                ' The stored flag value becomes the combo index directly, mirroring how Gravar
                ' stores SelectedIndex.
                cmb_Gerar_NF_Transferencia_Automaticamente.SelectedIndex = Convert.ToInt16(.Fields("X_GERAR_NF_TRANSFERENCIA_AUTOMATICA").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("CD_NATUREZA_SIMPLES_REMESSA").Value) Then txt_CME.Text = .Fields("CD_NATUREZA_SIMPLES_REMESSA").Value
                If Not IsDBNull(.Fields("DS_NATUREZA_SIMPLES_REMESSA").Value) Then lbl_CME.Text = .Fields("DS_NATUREZA_SIMPLES_REMESSA").Value
                If IsNumeric(.Fields("CD_TIPO_ATENDIMENTO").Value) Then txtTipoAtendimentoOs.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                If Not IsDBNull(.Fields("DS_TIPO_ATENDIMENTO").Value) Then lblTipoAtendimentoOs.Text = .Fields("DS_TIPO_ATENDIMENTO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With
            ' Setting txt_DescCampo to the focused control's text makes that control's Validating
            ' handler see its loaded value as unchanged and skip re-checking it.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' Browse mode and the change-log comparison happen here, after all fields are filled.
            Call Controla_Botoes(4)
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Forces the freight box to a number, using 0 when the text is empty or non-numeric. It then
    ''' redisplays the value with the Standard named format (grouped thousands, two decimals), so
    ''' Gravar can convert it with CDbl.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlPadrao_Frete.Text) Then txt_VlPadrao_Frete.Text = 0
            txt_VlPadrao_Frete.Text = Format(txt_VlPadrao_Frete.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the screen for a new record. Comando 0 is the user's request: it does nothing while
    ''' New is disabled and, if an edit is in progress, offers to save first. Comando 2 follows a
    ''' deletion and closes the record recordset. Other values skip both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                ' An edit in progress is detected by btn_Editar being off.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            ElseIf Comando = 2 Then
                If TbTipo_Orcamento.State = ADODB.ObjectStateEnum.adStateOpen Then TbTipo_Orcamento.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Formulários"

    ''' <summary>
    ''' Closes and drops both recordsets before Libera_Form runs, so no open cursor outlives the
    ''' form.
    ''' </summary>
    Private Sub frm_Tipo_Orcamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTipo_Orcamento.State = ADODB.ObjectStateEnum.adStateOpen Then TbTipo_Orcamento.Close()
            TbTipo_Orcamento = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with alteration rights are asked anything. An edit in progress offers
    ''' Yes/No/Cancel with Cancel as the default: Cancel keeps the form open, Yes saves and No
    ''' clears the error marks. Closing is then refused while any error mark remains, so a save that
    ''' failed validation keeps the form open.
    ''' </summary>
    Private Sub frm_Tipo_Orcamento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form disposes itself here.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: each configured key code, pressed without Shift, runs one action. The
    ''' toolbar buttons send these same keys, so the actions handled here behave the same from
    ''' either path, including the permission and state guards inside each action.
    ''' </summary>
    Private Sub frm_Tipo_Orcamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Tipo_Orcamento.Enabled Then txt_Tipo_Orcamento.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before the search opens, an edit in progress on a record that Verifica_Localizar
                ' accepts is offered a save, with No as the default. Declining clears the error
                ' marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_TIPO_ORCAMENTO", "CD_TIPO_ORCAMENTO") Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any remaining error mark cancels the search and keeps the user on the invalid
                ' field.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' Tells the search form who is calling, giving
                ' "frm_Tipo_Orcamento_Tipo_Orcamento". Localizar then loads whatever code the
                ' search leaves in Codigo_Pesquisado, and does nothing if that code is 0.
                frm_Nome = Me.Name & "_" & "Tipo_Orcamento"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Orcamento")
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Tipo_Orcamento.Enabled Then txt_Tipo_Orcamento.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TIPO_ORCAMENTO", "SEL_TIPO_ORCAMENTO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every key character pressed on the form is passed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Tipo_Orcamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Load order matters. Permissions must be in TbPermissoes before Novo(0) reaches
    ''' Controla_Botoes, which reads them. The record recordset gets its connection and client
    ''' cursor here because Gravar and Localizar open it without setting them.
    ''' </summary>
    Private Sub frm_Tipo_Orcamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tSchemeTag As TabOrderManager.TabScheme
        Dim oTabOrderManager As New TabOrderManager(Me)
        Try
            tSchemeTag = TabScheme.AcrossFirst
            oTabOrderManager.SetTabOrder(tSchemeTag)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbTipo_Orcamento
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Handlers for txt_Tipo_Orcamento keep the txt_Departamento names. ComFocus and SemFocus run
    ''' on focus in and out, with the field's hint text.
    ''' </summary>
    Private Sub txt_Departamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Orcamento.GotFocus
        Call ComFocus(Me, txt_Tipo_Orcamento, "Nome do Tipo de Orçamento.")
    End Sub

    Private Sub txt_Departamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Orcamento.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Departamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Orcamento.LostFocus
        Call SemFocus(Me, txt_Tipo_Orcamento)
    End Sub

    Private Sub txt_Departamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Orcamento.KeyDown
    End Sub

    ''' <summary>
    ''' Skips the check when the text equals txt_DescCampo, which Localizar sets to the loaded
    ''' value. Otherwise it marks an empty name in the ErrorProvider and clears the mark once the
    ''' field is filled. Gravar repeats the empty check for the case where the field never gained
    ''' focus.
    ''' </summary>
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Orcamento.Validating
        Try
            If txt_Tipo_Orcamento.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Tipo_Orcamento.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento, "O Nome do Tipo de Orçamento é Obrigatório.")
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Orcamento)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons send the keystroke configured for their action, looked up by
    ''' Busca_Descricao_Tecla and wrapped in braces for SendKeys. The form's KeyDown then handles
    ''' it.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another form opened this one with frm_Nome "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded as soon as the form appears.
    ''' </summary>
    Private Sub frm_Tipo_Orcamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Me.Localizar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only for a saved record, and frm_Nome tells the log search which
    ''' form to read.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.")
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is passed to Numeros by its code and replaced with the character
        ' code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo)
    End Sub

    ''' <summary>
    ''' The code box is for search only. A match loads that record. No match shows a message and
    ''' resets the form through Novo(0), which may first offer to save an edit in progress.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbGeral As New ADODB.Recordset
                Dim SQL As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With TbGeral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_TIPO_ORCAMENTO FROM DBO.TBL_TIPO_ORCAMENTO WHERE (CD_TIPO_ORCAMENTO = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral, SQL)
                    SQL = String.Empty
                    ' RecordCount is available because the cursor is client-side.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_TIPO_ORCAMENTO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & Chr(13) & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                        If txt_Tipo_Orcamento.Enabled Then txt_Tipo_Orcamento.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlPadrao_Frete_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPadrao_Frete.GotFocus
        Call ComFocus(Me, txt_VlPadrao_Frete, "Valor Padrão do Frete.")
    End Sub

    Private Sub txt_VlPadrao_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlPadrao_Frete.KeyPress
        ' NumerosD also receives the active control's current text, so its filtering can depend on
        ' what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlPadrao_Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlPadrao_Frete.LostFocus
        Call SemFocus(Me, txt_VlPadrao_Frete)
    End Sub

    Private Sub txt_VlPadrao_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlPadrao_Frete.Validating
        Try
            ' Reformats the freight value only when it differs from txt_DescCampo.
            If txt_VlPadrao_Frete.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the natures form modally to view or pick a nature. frm_Nome "CHAMOU_CADASTRO" plus
    ''' Codigo_Pesquisado is the convention this form's Shown uses to open at a given record. The
    ''' current error text of txt_CME is saved first. If the text comes back unchanged, that error
    ''' is restored and nothing else happens. A new numeric code is validated by calling
    ''' txt_CME_Validating directly, since no focus change triggers it.
    ''' </summary>
    Private Sub lkb_CME_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_CME.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_CME.Text) Then Codigo_Pesquisado = txt_CME.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_CME))
        Call CentraMDIFilho_Modal(frm_CME)
        If txt_CME.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, txt_Provider)
            Exit Sub
        End If

        If IsNumeric(txt_CME.Text) Then
            Dim e1 As New System.ComponentModel.CancelEventArgs
            Call Me.txt_CME_Validating(Me, e1)
            txt_CME.Focus()
        End If
    End Sub

    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza de Simples Remessa.")
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME)
    End Sub

    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' Pressing the configured search key inside the box opens the natures search.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_CME_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the typed code against TBL_CME and shows its description. Only natures of this
    ''' company that are active, flagged for invoicing and have CD_TRANSACAO 2 are accepted. An
    ''' unknown code gets an error mark, and e.Cancel keeps focus in the box. An empty box clears
    ''' both label and mark, since the field is optional and Gravar stores NULL.
    ''' </summary>
    Private Sub txt_CME_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque Simples Remessa."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Dim SQL As String
                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME.Text & ") AND (CD_TRANSACAO = 2) AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_ATIVO  = 1) AND (X_FATURAMENTO = 1)"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.")
                        e.Cancel = True
                    Else
                        lbl_CME.Text = Tb.Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME)
                    End If
                    .Close()
                End With
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the natures search with this form as the caller.
    ''' </summary>
    Private Sub btn_CME_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME.Click
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME")
    End Sub

    Private Sub txtTipoAtendimentoOs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipoAtendimentoOs.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btnTipoAtendimentoOs_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtTipoAtendimentoOs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipoAtendimentoOs.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the nature check's pattern. A known code shows its description and clears the mark.
    ''' An unknown code is marked and keeps focus. An empty box clears both, since Gravar stores
    ''' NULL.
    ''' </summary>
    Private Sub txtTipoAtendimentoOs_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTipoAtendimentoOs.Validating
        Try
            If txtTipoAtendimentoOs.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtTipoAtendimentoOs.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Atendimento."
                Application.DoEvents()

                Dim Tb As New ADODB.Recordset
                Dim SQL As String
                With Tb
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_TIPO_ATENDIMENTO FROM DBO.TBL_TIPO_ATENDIMENTO WHERE CD_TIPO_ATENDIMENTO = " & txtTipoAtendimentoOs.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoAtendimentoOs, "Nenhum Registro com este Código.")
                        e.Cancel = True
                    Else
                        lblTipoAtendimentoOs.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoAtendimentoOs)
                    End If
                    .Close()
                End With
            Else
                lblTipoAtendimentoOs.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoAtendimentoOs)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnTipoAtendimentoOs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTipoAtendimentoOs.Click
        Try
            Call ChamarBuscaTipoDocumento()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the generic search over TBL_TIPO_ATENDIMENTO modally. Codigo_Pesquisado is zeroed
    ''' first so a stale code is not mistaken for a choice. A positive value after the dialog closes
    ''' is the selected code: it is written to the box, and its description is looked up by
    ''' BuscaNomePesquisaSecundaria. The final TAB moves focus on.
    ''' </summary>
    Private Sub ChamarBuscaTipoDocumento()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        ' The number is only the builder's starting capacity.
        Dim sql = New Text.StringBuilder(114)

        parametros.tituloFormulario = "Pesquisa de Tipo de Documento Viajante"

        parametros.AdicionarColunaGrid("Código", "CD_TIPO_ATENDIMENTO", False, 160)
        parametros.AdicionarColunaGrid("Tipo Documento", "DS_TIPO_ATENDIMENTO", True, 400)
        parametros.tabelaPesquisa = "TBL_TIPO_ATENDIMENTO"

        sql.AppendLine("SELECT CD_TIPO_ATENDIMENTO,")
        sql.AppendLine("       DS_TIPO_ATENDIMENTO")
        sql.AppendLine("FROM DBO.TBL_TIPO_ATENDIMENTO")

        parametros.sqlPesquisa = sql.ToString
        parametros.orderBy = "CD_TIPO_ATENDIMENTO"

        Dim formPesquisa As New frmPesquisaPadraoPraticagem(parametros)
        formPesquisa.ShowDialog()

        If Codigo_Pesquisado > 0 Then
            txtTipoAtendimentoOs.Text = Codigo_Pesquisado
            BuscaNomePesquisaSecundaria(txtTipoAtendimentoOs.Text, "TBL_TIPO_ATENDIMENTO", lblTipoAtendimentoOs, txtTipoAtendimentoOs, "DS_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO")
        End If

        SendKeys.Send("{TAB}")
    End Sub
#End Region

End Class
