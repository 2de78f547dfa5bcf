' Windows form that keeps, for the material currently open in frm_Materiais, a list of per-state
' rows in TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP, each holding an internal ICMS rate and an FCP
' percentage. Load reads the user's permission row into TbPermissoes, connects the recordsets to
' CnBanco, fills the header and grid, and opens a blank entry through Novo(0). Toolbar buttons
' only send their configured shortcut key, so every action is dispatched from the form's KeyDown
' handler to Novo, Gravar, Relatorio, Alterar, Excluir or Cancelar. Gravar writes through
' TbEntidades_Dependentes and then reloads the row with Localizar, which ends in
' Controla_Botoes(4); that step compares two screen snapshots to record the change history.
' Throughout, a numeric lbl_ID means a stored row is on screen, and any other text means a new,
' unsaved entry.
Imports ADODB

Public Class frm_Materiais_Aliquota_DIFAL_FCP

    ''' <summary>
    ''' Shared by Gravar and Localizar: each call closes it if open and reopens it with its own
    ''' query, so it only ever holds the row being saved or displayed. Its connection and client
    ''' cursor are set in Load, which must run before either method.
    ''' </summary>
    Dim TbEntidades_Dependentes As New ADODB.Recordset
    ''' <summary>
    ''' Given a connection and client cursor in Load and closed and released in FormClosed.
    ''' </summary>
    Dim TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled by Get_Permissao_Usuario in Load.
    ''' Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags decide which buttons Controla_Botoes enables
    ''' and whether FormClosing asks to save.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index taken from a double-click, used by Carrega_Grid_Itens to reselect the same
    ''' row after the grid is rebound; Excluir steps it back by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for unit values, read from the branch settings in
    ''' Carrega_Configuracoes_Filial; set to 2 when the stored column is not numeric.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Snapshot of the screen values taken by Carrega_Vetor_Dados_Tela in mode 4 of
    ''' Controla_Botoes.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot to compare against. A length of one or less (the state after ReDim to
    ''' index 0) means there is no baseline yet, so no history is written.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form name and the current user in TbPermissoes and appends
    ''' a read-only marker to the caption when insert, delete and change are all False. No Return is
    ''' executed, so the Byte result is always 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the blocking query; the same pattern appears
            ' before each query in the form.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                ' A client-side cursor is set before the open so the recordset can be used after
                ' the query returns.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            '
            Dim Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " _
                    & "WHERE (DS_NOMEFORM = '" & Me.Name & "') " _
                    & "AND " _
                    & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            '
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)
            Sql = String.Empty
            '
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are taken by position from the main form's shared image list, so these indexes must
    ''' stay in step with that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' MnuBar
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
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the toolbar and field state for a screen mode. Novo passes 1 for a blank entry, Alterar
    ''' passes 3 to edit the loaded row, and Localizar passes 4 after a load or save; any other
    ''' value only refreshes the header. When the user has none of the three rights, every mode is
    ''' forced to the read-only setup.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Dim Dt_Corrente As Date
        Try
            'Objetivo Conrolar os Botões e configurações da Tela.
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' No-rights branch: fields go through Habilita_Campo(2, Me) and all four editing
            ' buttons stay off whatever the mode, so Alterar, Gravar and Excluir exit at their
            ' button checks.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' Without the insert right the blank entry is shown with fields passed to
                        ' Habilita_Campo(2, Me) and saving off, so the user can look but not add.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots go back to one empty slot, so the first mode-4 pass after
                        ' a new entry only stores a baseline and writes no history for the insert
                        ' itself.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        'Set Foco
                        If txt_UF.Enabled = True Then
                            txt_UF.Focus()
                        End If
                        ' Fills blank rate fields with a formatted zero so the new entry never
                        ' shows empty numeric boxes.
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar
                        ' Without the change right, mode 3 leaves every button as it was and only
                        ' the header is refreshed.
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

                    ' Mode 4 leaves the row in view state: Novo and Editar follow the insert and
                    ' change rights, while Salvar, Excluir and Cancelar are turned off, so Excluir
                    ' and Gravar only act after Novo or Alterar.
                    Case 4 'Cancelar / Gravar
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
                        '
                        '3. Controle de Inclusão e Alteração na Tabela TBL_USUARIOS_HISTORICO_ALTERACOES
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' On the first pass the baseline still has its single placeholder slot and
                        ' nothing is recorded. On later passes, for example load row 5, edit the
                        ' rate, save, Grava_Vetor_Dados_Tela receives both arrays and the row id
                        ' to record what differs.
                        If Not Vetor_Dados_Anterior.Length <= 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The new snapshot becomes the baseline for the next save; this is an
                        ' array reference assignment, not an element copy.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            '
            Call Carrega_Dados_Cabecalho()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Handles the print shortcut by saving pending work. A new entry goes straight to Gravar and
    ''' the method stops if no id was obtained; a stored row in edit mode (btn_Editar off) is saved
    ''' only after the user confirms.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)  'Nenhuma Operação foi Executada.
                ' Gravar leaves lbl_ID non-numeric when validation fails or a duplicate state is
                ' refused, so this second test detects an unsaved entry.
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else  'Tive uma Operação de Edição.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button marks edit mode here, the same signal FormClosing
                    ' and the Enter handler of the FCP field use.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only acts when Editar is enabled, which Controla_Botoes allows only in mode 4 with the
    ''' change right; it then switches to mode 3 and focuses the UF field.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub
            Call Controla_Botoes(3)
            If txt_UF.Enabled = True Then txt_UF.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a stored row, edits are thrown away by reloading that row from the database through
    ''' Localizar, which also restores mode 4. Without one, the screen is reset and a fresh blank
    ''' entry begins in mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            'Objetivo: Cancela a Entidade que não Consistiu.
            If IsNumeric(lbl_ID.Text) Then
                ' Codigo_Pesquisado is the shared input of Localizar, which reads it and then
                ' resets it to 0.
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
                Exit Sub
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Excluir is enabled only in modes 1 and 3. A stored row is deleted after a confirmation that
    ''' defaults to No; an unsaved entry is only discarded after asking. Both paths rebind the grid
    ''' and open a blank entry with Novo(2), which skips the save prompt.
    ''' </summary>
    Private Sub Excluir()
        Try
            'Objetivo: Excluir uma Propriedade está Cadastrada no Banco.
            'Obs.: O Botão Excluir deverá ser Habilitado somente para Usuários com Permissão de Exclusão.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            '
            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Detalhamento Alíquota ICMS/FCP do Estado : " & txt_UF.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                '
                Call Loading_Inicia(False)
                ' The delete filters on both the material code and the row id; Val turns a
                ' non-numeric material code into 0, so such a code matches rows stored under
                ' material 0.
                Call Deleta_Dados("TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP", "(CD_MATERIAL = " & Val(ed_Material.Text) & ")" _
                                                                & " AND " _
                                                                & "(CD_ID = " & lbl_ID.Text & ")")
                ' Keeps the grid selection near the deleted position: deleting the row at index 3
                ' makes the next rebind select index 2.
                Linha_Atual = Linha_Atual - 1
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            '
            Call Carrega_Totais_Itens()
            Call Novo(2)
            Call Carrega_Dados_Cabecalho()
            If txt_UF.Enabled Then txt_UF.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the entry when Salvar is enabled (modes 1 and 3). It validates the UF, refuses a state
    ''' already stored for this material on inserts, writes the row through TbEntidades_Dependentes
    ''' and reloads it with Localizar, which records change history and returns the screen to mode
    ''' 4.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Sql As String
        Dim rs As ADODB.Recordset
        Dim Ds_Acao As String
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            '
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            '
            If Not IsNumeric(txt_UF.Text) = True Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' The duplicate-state check runs only for new entries; editing a stored row does not
            ' repeat it.
            If IsNumeric(lbl_ID.Text) = False Then
                ' txt_UF.Text is converted to the Integer parameter of Busca_Uf_Duplicado; the
                ' numeric check above guarantees it is a number.
                If Busca_Uf_Duplicado(txt_UF.Text) Then
                    MsgBox("Atenção: " & txt_UF.Text & " - " & lbl_UF.Text & vbCrLf & "Estado já lançado na configuração atual para este Material.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            '
            With TbEntidades_Dependentes
                If .State = 1 Then .Close()
                If IsNumeric(lbl_ID.Text) Then
                    Sql = "SELECT * " _
                        & "FROM DBO.TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP " _
                        & "WHERE (CD_ID = " & lbl_ID.Text & ")"
                Else
                    ' Asking for CD_ID = 0 yields an empty, updatable set whose only use is as the
                    ' target of AddNew, so no existing row is touched on insert.
                    Sql = "SELECT * " _
                        & "FROM DBO.TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP " _
                        & "WHERE (CD_ID = 0)"
                End If
                ' Cursor type 2 and lock type 2 are the ADO values adOpenDynamic and
                ' adLockPessimistic, giving a recordset that accepts AddNew and Update.
                .Open(Sql, , 2, 2)
                Sql = String.Empty
                '
                If Not IsNumeric(lbl_ID.Text) Then
                    ' The creating user is stored only on insert, while the updating user and the
                    ' update time below are written on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = ed_Material.Text
                .Fields("CD_UF").Value = txt_UF.Text
                ' CDbl parses the text after Formata_Campos, which replaced non-numeric input with
                ' 0 and applied the Standard pattern, for example 18 shown as 18.00 in a culture
                ' that uses a point as decimal separator.
                .Fields("AL_ICMS_DIFAL_INTERNA").Value = CDbl(txt_AlICMS_Dentro.Text)
                .Fields("PR_FCP_MATERIAL").Value = CDbl(txt_Fundo_Combate_Pobreza.Text)
                ' The timestamp comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            '
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' After an insert the new id is taken from Busca_Identity for the table; after an edit
            ' the existing id is reused. Both branches reload the row through Localizar so the
            ' screen shows what the database holds and mode 4 writes the history.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If
            '
            Call Carrega_Totais_Itens()
            ' When the global X_Novo_Registro_Item flag is set, the New shortcut is sent so a
            ' fresh blank entry follows each save.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, a pending AddNew or field change is cancelled when the recordset is open
            ' and on a record, so the next Open does not meet an unfinished edit.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose id is in Codigo_Pesquisado from the SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP
    ''' view, including login names and the state description, then refreshes header and grid and
    ''' switches to mode 4. A zero id means nothing to load and the method returns at once.
    ''' </summary>
    Private Sub Localizar()
        Dim Sql As String
        Dim Si_Status As Boolean
        Dim rs As ADODB.Recordset
        Dim rs_Aux As ADODB.Recordset
        Dim Ds_Natureza_Operacao As String
        Dim Ds_Modelo_NF As String
        Dim Dt_Cadastro As String
        Dim Preco As String
        Dim Data_Max_Saida As String
        Dim Data_Max_Entrada As String
        Dim Data_Fiscal As Date
        Dim Transportadora_Padrao As Integer
        Dim Endereco_Entrega As Integer
        Dim Nr_Casas_Decimais_Aliquotas As Integer
        Dim Novo_Codigo As Boolean = False
        Dim Obs_Sistema1 As String
        Dim Obs_Sistema2 As String
        Dim Data_Conhecimento As Date
        Dim Data_Frete As Date
        Dim Hora_Frete As String
        Dim Ds_CFOP As String
        Dim Ds_Uf_Origem As String
        Dim Ds_Status As String
        Dim Vl_Limite_Fatura As Double
        Dim CD_SERIE As Integer
        '
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            '
            With TbEntidades_Dependentes
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP " _
                    & "WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Sql, , 2, 2)
                ' The shared id is cleared straight after the query, so a later call without a new
                ' id stops at the zero check instead of reloading this row.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                '
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_UF").Value) Then txt_UF.Text = .Fields("CD_UF").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("AL_ICMS_DIFAL_INTERNA").Value) Then txt_AlICMS_Dentro.Text = .Fields("AL_ICMS_DIFAL_INTERNA").Value
                If IsNumeric(.Fields("PR_FCP_MATERIAL").Value) Then txt_Fundo_Combate_Pobreza.Text = .Fields("PR_FCP_MATERIAL").Value
                '
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' Login names and the state description come from the view; only non-NULL values
                ' are shown.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_ESTADO").Value) Then
                    ' The state label shows the state description, then " / ", then DS_UF.
                    lbl_UF.Text = .Fields("DS_ESTADO").Value & " / " & .Fields("DS_UF").Value
                End If
                '
            End With
            ' txt_DescCampo keeps the focused control's loaded text; txt_UF_Validating compares
            ' against it to skip the state lookup when the UF was not changed.
            If ActiveControl IsNot Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Mode 4 runs after every load, which is where the screen snapshot and change history
            ' are handled.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 acts only when Novo is enabled and offers to save when in edit mode (Editar off).
    ''' Other values skip both checks, and only 2 also closes TbEntidades_Dependentes. Every value
    ''' then resets the fields, formats them and enters mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            '1. Objetivo: Criar um Novo Lançamento em Branco.
            '2. Parâmetros: Mensagem (0 / 1 / 2) 0 - Pergunta se quer gravar (Padrão)
            '                                    1 - Já Respondeu se quer Gravar e não Gravou
            '                                    2- Não Responde e nem Grava apenas limpa
            '
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            '
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The material code and name are copied from frm_Materiais, so that form must be holding the
    ''' material being configured; every save, delete, duplicate check and grid query filters on
    ''' ed_Material.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Material.Text = frm_Materiais.txt_Codigo.Text
            lbl_Entidade.Text = frm_Materiais.txt_Material.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Rebinds the grid first and then reformats the rate fields, the order used after every save,
    ''' load and delete.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            'Objetivo: Carrego Os Totais e os Itens
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric text, including empty, becomes 0; both fields are then rendered with the
    ''' Standard pattern, two decimals with group separators, so 7 becomes 7.00 in a culture using a
    ''' point.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_AlICMS_Dentro.Text) Then txt_AlICMS_Dentro.Text = 0
            If Not IsNumeric(txt_Fundo_Combate_Pobreza.Text) Then txt_Fundo_Combate_Pobreza.Text = 0
            txt_AlICMS_Dentro.Text = Format(txt_AlICMS_Dentro.Text, "Standard")
            txt_Fundo_Combate_Pobreza.Text = Format(txt_Fundo_Combate_Pobreza.Text, "Standard")
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new DataSet holding every row for the current material, ordered by
    ''' DS_UF, then restores the remembered selection.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim Dt_SetData As New DataSet
        Dim Bs_SetData As New BindingSource
        '
        Try
            'Objetivo: Pesquisa os Itens e os Sub Totais
            Dim Sql As String = "SELECT * " _
                              & "FROM DBO.SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP " _
                              & "WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & ") " _
                              & "ORDER BY DS_UF"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            ' Set_Data_Pesquisa fills the DataSet under the table name that the BindingSource's
            ' DataMember reads just below.
            Call Set_Data_Pesquisa(Sql, Dt_SetData, "SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP", 0)
            With Bs_SetData
                .DataSource = Dt_SetData
                .DataMember = Dt_SetData.Tables("SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP").TableName
            End With
            dgv_Detalhamento.DataSource = Bs_SetData
            ' Index 0 is never explicitly reselected because the test is greater than zero; a
            ' remembered index past the last row makes Rows raise and the Catch reports it.
            If Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            '
            Call Loading_Fim(False)
            Dim X As String = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns off automatic columns so the grid keeps its designed columns when bound; Load calls
    ''' this before the first grid load.
    ''' </summary>
    Private Sub Alinha_Header()
        'Objetivo: Alinha a Coluna do Header correta
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-value decimal places for the current branch and company. When no row matches,
    ''' nothing is assigned and the field keeps its previous value, which is 0 on first load.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim Tb_Filiais As New ADODB.Recordset
            With Tb_Filiais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = ""
            Sql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO " _
                & "FROM DBO.TBL_EMPRESAS_FILIAIS " _
                & "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Filiais, Sql)
            Sql = String.Empty
            If Tb_Filiais.RecordCount > 0 Then
                'Número de Casas Decimais do Valor Unitário.
                If IsNumeric(Tb_Filiais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = Tb_Filiais.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If
            Tb_Filiais.Close()
            Tb_Filiais = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes whichever recordsets are still open and drops the references before Libera_Form
    ''' releases the form.
    ''' </summary>
    Private Sub frm_Materiais_Aliquota_DIFAL_FCP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing
            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured shortcut codes to the form's actions; only unshifted keys act, and each
    ''' match runs one action and returns. The toolbar buttons reach this handler by sending the
    ''' same keys.
    ''' </summary>
    Private Sub frm_Materiais_Aliquota_DIFAL_FCP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Navegação do Menu por Teclas de Atalho.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_UF.Enabled Then txt_UF.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the UF field before Cancelar, so the field being left runs its
                ' Validating handler first.
                If txt_UF.Enabled Then txt_UF.Focus()
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table information for both the stored table and the SEL_ view used for
                ' reading.
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP", "SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press goes through Enter_Tab, which receives the form and the event.
    ''' </summary>
    Private Sub frm_Materiais_Aliquota_DIFAL_FCP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the global frm_Nome says the form was opened from the registration screen with a code,
    ''' that row is loaded straight away; otherwise the form is only maximized and stays on the
    ''' blank entry opened by Load.
    ''' </summary>
    Private Sub frm_Materiais_Aliquota_DIFAL_FCP_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Tecla As String
        '
        Try
            'Efetua tratamento exclusivo para os forms chamados pelo cadastro.
            '
            Tecla = frm_Nome
            'Chama Localizar quando o Formulário for chamado do Cadastro com um Código.
            If Tecla = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions must be loaded before Novo(0) because Controla_Botoes reads
    ''' TbPermissoes, the recordsets need their connection before any Gravar or Localizar, and
    ''' Alinha_Header must run before the grid is first bound.
    ''' </summary>
    Private Sub frm_Materiais_Aliquota_DIFAL_FCP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me) 'Carrega a Configuração Padrão do Formulário. 
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)
            '
            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            '
            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the change right are prompted, and only in edit mode (Editar off). Cancel
    ''' keeps the form open, Yes saves, and No clears the error marks. Afterwards the close is
    ''' refused while any error mark remains, such as after a failed save.
    ''' </summary>
    Private Sub frm_Materiais_Aliquota_DIFAL_FCP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then  'Caso esteja em Modo de Edição/Inclusão
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            'Faz com que o Provider não Crie erro ao Carregar o Próximo Formulário
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' For an MDI parent close with No chosen, the form is disposed at
                                ' once, as the existing comment explains for the error provider.
                                MyBase.Dispose()  'Faz com que o Provider não Crie erro ao Carregar o Próximo Formulário
                            End If
                    End Select
                End If
                ' This check also runs when the form is not in edit mode and after Yes or No, so a
                ' save that left an error mark keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut key, so clicks and keyboard use share the single
    ''' dispatch path in the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        'Objetivo: Força o Botão a Emular a Tecla de Atalho
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the CD_ID of the double-clicked row, remembers its index for reselection after the
    ''' rebind, and loads it through Localizar.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub  'Não procura quando não Existem Registros
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change-history search opens only for a stored row, and frm_Nome carries this form's name
    ''' to that search screen.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub

    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub

    ''' <summary>
    ''' The search key opens the same state search as the button beside the field.
    ''' </summary>
    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown
        'Objetivo: Chama Tela de Pesquisa
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_UF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character passes through Numeros, whose returned code replaces the key.
    ''' </summary>
    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Blank UF marks an error and clears the state label without cancelling, so Gravar catches it
    ''' later. An unchanged UF (equal to txt_DescCampo) skips the lookup. A numeric UF is looked up
    ''' in TBL_ENDERECO_ESTADOS; an unknown code marks an error and cancels, keeping focus.
    ''' Non-numeric text clears label and mark, leaving the refusal to Gravar.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Dim rs As ADODB.Recordset
        Dim Sql As String
        Dim Ds_Estado As String
        Dim Ds_Loja As String
        '
        Try
            'Objetivo: Valida o Código da UF/Estado.
            If Trim(txt_UF.Text) = "" Then    'Provider de Erro
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código da UF/Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_UF.Text = ""
                Exit Sub
            Else
                If txt_UF.Text = txt_DescCampo Then Exit Sub
                '
                If IsNumeric(txt_UF.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                    Application.DoEvents()
                    '
                    Dim Tb_UF As New ADODB.Recordset
                    With Tb_UF
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim SQL_UF As String
                    SQL_UF = "SELECT DS_ESTADO, DS_UF " _
                           & "FROM DBO.TBL_ENDERECO_ESTADOS " _
                           & "WHERE CD_ESTADO = " & CLng(txt_UF.Text)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_UF, SQL_UF)
                    SQL_UF = String.Empty
                    If Tb_UF.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = Tb_UF.Fields("DS_ESTADO").Value
                        ' An empty message clears any earlier mark on the field, so
                        ' Verifica_ErrorProvider stops counting it.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Tb_UF.Close()
                    Tb_UF = Nothing
                Else                                              'Entra se não For Número (Digitação)
                    lbl_UF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search screen is shared, so this form's name plus "_Estados" is placed in the global
    ''' frm_Nome before it opens with the "frm_Estados" argument.
    ''' </summary>
    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_AlICMS_Dentro_GotFocus(sender As Object, e As EventArgs) Handles txt_AlICMS_Dentro.GotFocus
        Call ComFocus(Me, txt_AlICMS_Dentro, "Alíquota de ICMS.", 1)
    End Sub

    ''' <summary>
    ''' Each key passes through NumerosD together with the field's current text, and the returned
    ''' code replaces the key.
    ''' </summary>
    Private Sub txt_AlICMS_Dentro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_AlICMS_Dentro.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_AlICMS_Dentro_LostFocus(sender As Object, e As EventArgs) Handles txt_AlICMS_Dentro.LostFocus
        Call SemFocus(Me, txt_AlICMS_Dentro, 1)
    End Sub

    ''' <summary>
    ''' Reformatting on leave keeps both rate fields in the Standard pattern that Gravar later
    ''' parses with CDbl.
    ''' </summary>
    Private Sub txt_AlICMS_Dentro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_AlICMS_Dentro.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_Fundo_Combate_Pobreza_GotFocus(sender As Object, e As EventArgs) Handles txt_Fundo_Combate_Pobreza.GotFocus
        Call ComFocus(Me, txt_Fundo_Combate_Pobreza, "% FCP.", 1)
    End Sub

    Private Sub txt_Fundo_Combate_Pobreza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fundo_Combate_Pobreza.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Fundo_Combate_Pobreza_LostFocus(sender As Object, e As EventArgs) Handles txt_Fundo_Combate_Pobreza.LostFocus
        Call SemFocus(Me, txt_Fundo_Combate_Pobreza, 1)
    End Sub

    Private Sub txt_Fundo_Combate_Pobreza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fundo_Combate_Pobreza.Validating
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Returns True when a row for the current material and this UF already exists, checked with
    ''' TOP 1 against the view. If the query fails, Trata_Erros reports it and the function returns
    ''' the default False, so the insert goes ahead.
    ''' </summary>
    Private Function Busca_Uf_Duplicado(Cod_UF As Integer) As Boolean
        Dim Ch_Duplicidade As Boolean = False
        '
        Try
            Dim Tb_UF_DF As New ADODB.Recordset
            With Tb_UF_DF
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            '
            If Tb_UF_DF.State = 1 Then Tb_UF_DF.Close()
            Dim SQL_UF As String
            SQL_UF = "SELECT TOP 1 CD_ID " _
                    & "FROM DBO.SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP " _
                    & "WHERE (CD_MATERIAL = " & Val(ed_Material.Text) & " AND CD_UF = " & Cod_UF & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_UF_DF, SQL_UF)
            SQL_UF = String.Empty
            If Tb_UF_DF.RecordCount > 0 Then
                Ch_Duplicidade = True
            Else
                Ch_Duplicidade = False
            End If
            Tb_UF_DF.Close()
            Tb_UF_DF = Nothing
            Return Ch_Duplicidade
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Enter in the last field saves: a new entry is saved at once, and a stored row in edit mode
    ''' is saved only after a prompt that defaults to No. SuppressKeyPress keeps the same Enter from
    ''' also reaching the form's KeyPress handler.
    ''' </summary>
    Private Sub txt_Fundo_Combate_Pobreza_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Fundo_Combate_Pobreza.KeyDown
        If e.KeyCode = Keys.Enter Then
            'Contra-Para o Fato so Enter não gerar Efeitos Colaterais.
            e.SuppressKeyPress = True
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
            Else  'Tive uma Operação de Edição.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
