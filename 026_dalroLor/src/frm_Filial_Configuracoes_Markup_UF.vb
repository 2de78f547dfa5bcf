''' <summary>
''' Maintains the rows of TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF. Each row pairs a state code
''' with a markup rule and an optional minimum rule, under a parent configuration whose ID is read
''' from frm_Filial_Configuracoes_Markup.ed_Codigo. Toolbar buttons only send their shortcut key
''' through SendKeys, so every action is dispatched by the form's KeyDown handler to Novo, Gravar,
''' Alterar, Excluir or Cancelar. Controla_Botoes sets fields and buttons for the mode it is given,
''' based on the permission recordset loaded in Load, and then reloads the header and the grid.
''' Gravar and Localizar share the recordset TbFicha_Tecnica_Itens and hand the record ID to each
''' other through Codigo_Pesquisado, which Localizar clears once it has read it. Load has to run
''' first, because it connects the recordsets and loads the permissions that every mode change
''' reads.
''' </summary>
Public Class frm_Filial_Configuracoes_Markup_UF

    ''' <summary>
    ''' Shared recordset. Gravar opens it on the table to add or update a row, and Localizar opens
    ''' it on the SEL view to read one. Load gives it CnBanco and a client-side cursor, and each
    ''' user closes it first when State = 1 (open) before reopening it.
    ''' </summary>
    Dim TbFicha_Tecnica_Itens As New ADODB.Recordset
    Dim TbFicha_Tecnica_Total As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' compared with True/False by Controla_Botoes, FormClosing and the Enter handler of the
    ''' minimum-rule field, so it must be open before any of these run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    Dim Numero_Casas_Decimais_Quantidade As Integer

    ''' <summary>
    ''' Index of the grid row last double-clicked. Carrega_Grid_Itens reselects that row after every
    ''' reload, but only when the index is above 0 and still inside the grid, so row 0 is never
    ''' actively reselected.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim Cd_Item_Ficha As Integer = 0

    ''' <summary>
    ''' Snapshots of the screen values taken by Carrega_Vetor_Dados_Tela. A one-element array means
    ''' "no snapshot yet". Mode 1 resets both arrays to that state, and mode 4 sends the pair to
    ''' Grava_Vetor_Dados_Tela only when the previous snapshot is real.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Assigns each toolbar button a fixed position from the main form's shared image list, so the
    ''' list's order must not change. Positions 0 to 9 follow the button order, and the history
    ''' button uses a separate fixed position.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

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

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Applies a mode to the form. Novo and Cancelar use 1 (new record), Alterar uses 3 (edit), and
    ''' Localizar uses 4 (record shown). Any other value skips the Select but still reloads the
    ''' header and the grid at the end.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)

        Try

            ' A user with none of the three permissions gets a locked form whatever Comando is.
            ' The snapshot arrays are then left untouched, so no change history is written in that
            ' case.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo receives 1 on the paths that also enable Salvar and 2 on the
                ' paths that disable it.
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir stays available on an unsaved record; there it only asks to
                            ' discard the entry and resets the form.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Dropping both snapshots means the next mode 4 after a new entry only
                        ' records a baseline and writes no history against the record shown
                        ' before.
                        Vetor_Dados_Atual = New String(0) {}
                        Vetor_Dados_Anterior = New String(0) {}
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR, mode 3 changes nothing, and Alterar's own check on
                        ' btn_Editar normally stops the call before it gets here.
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
                        ' A shown record cannot be deleted directly; Excluir is enabled again only
                        ' by mode 1, or by mode 3 when the user also has X_EXCLUIR.
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Example: after Localizar loads record 7, the previous snapshot still has
                        ' length 1, so nothing is written and record 7's values become the
                        ' baseline. After the user edits and saves, Gravar calls Localizar, mode 4
                        ' runs again, and the old and new snapshots are both sent to
                        ' Grava_Vetor_Dados_Tela for ID 7.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Runs after every mode change, so the grid always reflects the latest insert, update
            ' or delete.
            Call Carrega_Dados_Cabecalho()

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub Relatorio()

    End Sub

    ''' <summary>
    ''' Checking btn_Editar makes the keyboard shortcut obey the same state as the toolbar button.
    ''' Excluir, Gravar and Novo(0) guard themselves the same way.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_UF.Enabled Then
                txt_UF.Focus()
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' When lbl_ID holds a number, control passes to Localizar, which reads Codigo_Pesquisado
    ''' rather than lbl_ID. Otherwise the fields are reset and the form returns to new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' A saved row is deleted by its CD_ID after confirmation, while an unsaved entry only asks to
    ''' be discarded. Both paths end in Novo(2), which closes the shared recordset and returns the
    ''' form to new-record mode.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter in the dialog does
                ' not delete the row.
                If MsgBox("Confirma Exclusão do Estado: " & txt_UF.Text & " -  " & lbl_UF.Text & "da Configuração de Markup? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)

                Call Deleta_Dados("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF", "(CD_ID = " & lbl_ID.Text & ") ")

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Novo(2)

            If txt_UF.Enabled Then
                txt_UF.Focus()
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Validates the fields, rejects a state already recorded for the same configuration, and
    ''' writes through the shared recordset. It then reloads the saved row through Localizar, so the
    ''' form ends in mode 4 with btn_Salvar disabled. Novo and FormClosing depend on that to tell
    ''' whether the save completed.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Dim sSQL As String = ""

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab is processed by the DoEvents below. Focus leaves the current field,
            ' so its validation can post errors before Verifica_ErrorProvider checks them.
            SendKeys.Send("{TAB}")

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Errors build up on the shared ErrorProvider, so the check below also catches errors
            ' left there earlier by txt_UF_Validating, such as an unknown state code.
            If Not IsNumeric(txt_UF.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código do UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Regra_Markup.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regra_Markup, "Regra Markup Valor Venda é OBRIGATÓRIO.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only for a new row, because an existing row never has CD_UF
            ' rewritten: it is set only in the AddNew branch below.
            If Not IsNumeric(lbl_ID.Text) Then 'Se NOVO
                If Busca_Uf_Duplicado(lbl_Cod.Text, txt_UF.Text) Then
                    MsgBox("Atenção: " & txt_UF.Text & " - " & lbl_UF.Text & vbNewLine & "Estado já lançado na configuração atual.", vbInformation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            sSQL = ""
            With TbFicha_Tecnica_Itens
                If .State = 1 Then .Close()

                ' With no numeric ID, the query asks for CD_ID = 0. When that returns no row, the
                ' AddNew branch creates one; otherwise the existing row is edited in place.
                sSQL = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF WHERE (CD_ID =" & IIf(IsNumeric(lbl_ID.Text), lbl_ID.Text, 0) & ")"
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                sSQL = String.Empty
                If .RecordCount <= 0 Then
                    .AddNew()

                    ' User, company, branch and state are written only on insert. Company and
                    ' branch come from the header fields filled by Carrega_Dados_Cabecalho.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = ed_Empresa.Text
                    .Fields("CD_FILIAL").Value = ed_Filial.Text
                    .Fields("CD_UF").Value = txt_UF.Text
                End If

                .Fields("DS_REGRA_MARKUP").Value = txt_Regra_Markup.Text
                ' A blank minimum rule is stored as NULL, and Localizar turns NULL back into an
                ' empty text box.
                If Trim(txt_Regra_Markup_Minimo.Text) <> "" Then
                    .Fields("DS_REGRA_MARKUP_MINIMO").Value = txt_Regra_Markup_Minimo.Text
                Else
                    .Fields("DS_REGRA_MARKUP_MINIMO").Value = DBNull.Value
                End If

                ' The update time and user are refreshed on every save. The time comes from the
                ' server, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' The parent configuration ID is written on every save from lbl_Cod, which
                ' Carrega_Dados_Cabecalho copies from the parent form.
                .Fields("CD_ID_CONFIGURACAO").Value = lbl_Cod.Text

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, the identity is fetched only after Update. Both branches then give
            ' the ID to Localizar through Codigo_Pesquisado; Localizar reloads the row and applies
            ' mode 4, which writes the change history.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF")
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()

            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

        Catch EX As Exception

            ' A pending edit is cancelled only when the recordset is open and positioned on a row,
            ' so the cleanup itself cannot fail on an empty or closed cursor.
            If TbFicha_Tecnica_Itens.State = 1 AndAlso Not TbFicha_Tecnica_Itens.BOF AndAlso Not TbFicha_Tecnica_Itens.EOF Then TbFicha_Tecnica_Itens.CancelUpdate()

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose ID is in Codigo_Pesquisado into the fields and then applies mode 4.
    ''' Callers must set Codigo_Pesquisado first: zero or Nothing makes this return at once.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = Nothing Or Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()


            Call Loading_Inicia(False)

            Dim sSQL As String

            With TbFicha_Tecnica_Itens
                If .State = 1 Then .Close()

                sSQL = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Clearing the ID right after the query stops a later call from reloading the same
                ' row by mistake.
                Codigo_Pesquisado = Nothing

                sSQL = String.Empty

                ' When the ID no longer exists, for example because it was deleted elsewhere, the
                ' form still moves to mode 4 and the loading indicator is closed before leaving.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)

                    Call Loading_Fim(False)
                    Exit Sub
                End If

                lbl_ID.Text = .Fields("CD_ID").Value


                txt_UF.Text = .Fields("CD_UF").Value
                lbl_UF.Text = .Fields("DS_UF").Value

                txt_Regra_Markup.Text = .Fields("DS_REGRA_MARKUP").Value
                txt_Regra_Markup_Minimo.Text = IIf(Not IsDBNull(.Fields("DS_REGRA_MARKUP_MINIMO").Value), .Fields("DS_REGRA_MARKUP_MINIMO").Value, "")


                ' The audit labels are overwritten only when the view returns a date or a login.
                ' Otherwise they keep whatever value they had before.
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            Call Carrega_Dados_Cabecalho()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 means a real request for a new record, coming from the shortcut key or from Load.
    ''' Comando 2 comes from Excluir and skips the save prompt.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            If Comando = 0 Then 'Se Chamou mesmo de um botão Novo, pq normalmente é chamada com comando 2 para resetar os dados do form
                If btn_Novo.Enabled = False Then Exit Sub

                ' btn_Editar is disabled only in modes 1 and 3, that is, while an entry is open
                ' for input, so only then is the user offered a save.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(Comando)
                        ' A completed Gravar ends in mode 4 with Salvar disabled. Salvar still
                        ' being enabled means the save stopped on validation or on a duplicate, so
                        ' the entry is kept on screen instead of being wiped.
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then

                ' Closing the shared recordset after a delete keeps Gravar and Localizar from
                ' reusing a cursor that still points at the removed row.
                If TbFicha_Tecnica_Itens.State = 1 Then TbFicha_Tecnica_Itens.Close()

            End If

            Call Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(1)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the parent configuration ID from the other form, then loads company and branch from
    ''' the parent view and refreshes the grid. If the parent code is not numeric, nothing here
    ''' changes, and the grid reloads only when the parent row is found.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            If IsNumeric(frm_Filial_Configuracoes_Markup.ed_Codigo.Text) Then

                lbl_Cod.Text = frm_Filial_Configuracoes_Markup.ed_Codigo.Text

                Dim sSQl As String = String.Empty
                Dim sCursor As New ADODB.Recordset

                With sCursor
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSQl = " SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP WHERE CD_ID = " & lbl_Cod.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, sCursor, sSQl)

                    If .RecordCount > 0 Then

                        ed_Empresa.Text = .Fields("CD_EMPRESA").Value
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        ed_Filial.Text = .Fields("CD_FILIAL").Value
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Call Carrega_Grid_Itens()
                    End If

                End With
                Call Fechar_Recordset(sCursor)

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Formata_Campos()

    End Sub

    ''' <summary>
    ''' Lists every state row of the current configuration, ordered by DS_UF, and binds it to the
    ''' grid through a new DataSet and BindingSource on each call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim _dsDados As New DataSet
            Dim _bd As New BindingSource

            Dim sSQL As String = "SELECT DS_REGRA_MARKUP,DS_REGRA_MARKUP_MINIMO,CD_ID,DS_UF FROM DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF WHERE (CD_ID_CONFIGURACAO = " & lbl_Cod.Text & ") ORDER BY DS_UF"
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(sSQL, _dsDados, "DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF", 0)

            _bd.DataSource = _dsDados

            _bd.DataMember = _dsDados.Tables("DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF").TableName

            dgv_Detalhamento.DataSource = _bd

            ' Comparing RowCount with Nothing compares it with 0. Example: with 5 rows and
            ' Linha_Atual 3, row 0 loses its default selection and row 3 is selected; with
            ' Linha_Atual 5, the default selection stays.
            If dgv_Detalhamento.RowCount <> Nothing Then
                If (Linha_Atual > 0) AndAlso (Linha_Atual < dgv_Detalhamento.RowCount) Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)

            sSQL = String.Empty

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Expects the grid to already contain the named columns. From Shown this holds when Load's
    ''' Novo(0) has bound the grid through Controla_Botoes, which needs a numeric parent code.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns("DS_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_REGRA_MARKUP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_REGRA_MARKUP_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes and releases the three form-level recordsets before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_UF_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            If TbFicha_Tecnica_Itens.State = 1 Then TbFicha_Tecnica_Itens.Close()
            TbFicha_Tecnica_Itens = Nothing

            If TbFicha_Tecnica_Total.State = 1 Then TbFicha_Tecnica_Total.Close()
            TbFicha_Tecnica_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' Single dispatcher for every action, whether the key was typed or sent by a toolbar button.
    ''' Each action runs only when Shift is not held, and the Cd_ shortcut key values come from
    ''' shared settings.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                If txt_UF.Enabled Then
                    txt_UF.Focus()
                End If


            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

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

                ' Focus moves to the state field before Cancelar resets or reloads the entry.
                If txt_UF.Enabled Then
                    txt_UF.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF", "SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every key press goes through Enter_Tab, which receives the form and the event.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' When the form is opened from a record call with an ID already in Codigo_Pesquisado, only
    ''' that row is loaded. Header alignment, the header reload and maximizing are then skipped.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_UF_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" Then
                If Codigo_Pesquisado > 0 Then
                    Call Localizar()
                    Exit Sub
                End If
            End If

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()


            Me.WindowState = FormWindowState.Maximized

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Permissions and recordset connections are prepared before Novo(0),
    ''' because Novo and Controla_Botoes read TbPermissoes and the shared recordset.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_UF_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tb As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            Dim sheme As nMivorio.TabOrder.TabOrderManager.TabScheme

            'Sheme 1: marcar esse sheme
            sheme = nMivorio.TabOrder.TabOrderManager.TabScheme.DownFirst
            tb.SetTabOrder(sheme)

            'Pegar Permissões do Usuário para esse Formulário
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Carregar Diças das Barras de Menu de Cada Formulário
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Carregar Imagens Do Menu
            Call Carrega_Imagens()

            'Carregar Configurações Adicionais Para o Form
            Call Carrega_Configuracoes_Formulario(Me)

            'Trata Foco dos Campos, Alterando a Cor de Fundo
            Call Cria_TxtFoco(Me)

            With TbFicha_Tecnica_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbFicha_Tecnica_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only users with edit permission are checked here. A disabled btn_Editar means an entry is
    ''' still open for input, so the user may cancel the close, save, or discard.
    ''' </summary>
    Private Sub frm_Filial_Configuracoes_Markup_UF_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On discard, the form is disposed directly only when the close comes
                            ' from the MDI parent closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Any error still on the ErrorProvider, for example after a failed save, keeps the
                ' form open. Discarding cleared the errors first, so it does not.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button turns its shortcut code into a SendKeys key name and sends it, so all
    ''' the action rules stay in the KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try
            ' The form's name is stored in frm_Chamou before the search key is sent.
            frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' Stores the clicked row's ID and index, so Localizar can load the row and the next grid
    ''' reload can reselect it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' History opens only for a saved row, with this form's name passed through frm_Nome.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the configuration already has a row for this state code, using TOP 1
    ''' because one match is enough. Both arguments are Integer, so callers' text values are
    ''' converted on the call. If anything throws, the error is reported and the function ends with
    ''' its default value, False.
    ''' </summary>
    Private Function Busca_Uf_Duplicado(Cod_Configuracao As Integer, Cod_UF As Integer) As Boolean
        Dim vRetorno As Boolean = False

        Try
            Dim Sql As String

            Dim CursorTemp As New ADODB.Recordset

            With CursorTemp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                Sql = "SELECT TOP 1 CD_ID FROM DBO.SEL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP_UF WHERE (CD_ID_CONFIGURACAO = " & Cod_Configuracao & " AND CD_UF = " & Cod_UF & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, CursorTemp, Sql)

                Sql = String.Empty

                ' Comparing RecordCount with Nothing compares it with 0.
                If .RecordCount > Nothing Then
                    vRetorno = True
                Else
                    vRetorno = False
                End If

                .Close()

            End With
            CursorTemp = Nothing

            Return vRetorno

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function


#Region "Regra Markup"
    Private Sub txt_Regra_Markup_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Markup.GotFocus
        Call ComFocus(Me, txt_Regra_Markup, "Regra para Cálculo do Markup.", 0)
    End Sub

    Private Sub txt_Regra_Markup_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Markup.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Markup_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Markup.LostFocus
        Call SemFocus(Me, txt_Regra_Markup, 1)
    End Sub

    ''' <summary>
    ''' The markup and minimum-markup buttons open the same frm_Regra and differ only by the suffix
    ''' they put in frm_Chamou.
    ''' </summary>
    Private Sub btn_Regra_Markup_Click(sender As Object, e As EventArgs) Handles btn_Regra_Markup.Click
        frm_Chamou = Me.Name & "_Regra_Markup"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub
#End Region

#Region "Regra Markup Mínimo"
    Private Sub txt_Regra_Markup_Minimo_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Markup_Minimo.GotFocus
        Call ComFocus(Me, txt_Regra_Markup_Minimo, "Regra para Cálculo do Markup.", 0)
    End Sub

    Private Sub txt_Regra_Markup_Minimo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Markup_Minimo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Markup_Minimo_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Markup_Minimo.LostFocus
        Call SemFocus(Me, txt_Regra_Markup_Minimo, 1)
    End Sub

    Private Sub btn_Regra_Markup_Minimo_Click(sender As Object, e As EventArgs) Handles btn_Regra_Markup_Minimo.Click
        frm_Chamou = Me.Name & "_Regra_Markup_Minimo"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)

    End Sub
#End Region

#Region "UF"
    ''' <summary>
    ''' Opens the shared three-column search with "frm_Estados", and marks this form as the caller
    ''' through frm_Nome with the "_Estados" suffix.
    ''' </summary>
    Private Sub btn_UF_Click(sender As Object, e As EventArgs) Handles btn_UF.Click
        Try
            frm_Nome = Me.Name & "_Estados"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
        Call ComFocus(Me, txt_UF, "Código do Estado / UF.", 1)
    End Sub

    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
        Call SemFocus(Me, txt_UF, 1)
    End Sub

    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The field's search key opens the same state search as the button next to it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_UF_Click(sender, e)
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Each typed character is passed by its code through Numeros, and the returned code
        ' replaces the character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the typed code in TBL_ENDERECO_ESTADOS and shows "state / abbreviation" in lbl_UF.
    ''' An empty field is flagged but does not keep focus, while an unknown numeric code is flagged
    ''' and sets e.Cancel so focus stays.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try

            If Trim(txt_UF.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código da UF/Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_UF.Text = ""
                Exit Sub
            Else
                ' When the text equals txt_DescCampo, the lookup is skipped and the current label
                ' and error state are kept.
                If txt_UF.Text = txt_DescCampo Then
                    Exit Sub
                End If
            End If

            If IsNumeric(txt_UF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado."
                Application.DoEvents()

                Dim cPesq As New ADODB.Recordset
                Dim Sql As String

                With cPesq
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ESTADO, DS_UF FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, cPesq, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_UF.Text = .Fields("DS_ESTADO").Value & " / " & .Fields("DS_UF").Value
                        ' Calling Provider_Erro with an empty message clears any earlier error on
                        ' the field, so Gravar's check no longer counts it.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                cPesq = Nothing
            Else
                lbl_UF.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Enter in the last field saves directly. A new entry is saved without asking. An entry under
    ''' edit, shown by a disabled btn_Editar and requiring edit permission, is saved after a prompt
    ''' whose default answer is No. SuppressKeyPress stops the Enter from also going on as a normal
    ''' key press.
    ''' </summary>
    Private Sub txt_Regra_Markup_Minimo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Regra_Markup_Minimo.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True

            If IsNumeric(lbl_ID.Text) = False Then 'Se NOVO
                Call Gravar(0)
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then 'Se EDITANDO
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
