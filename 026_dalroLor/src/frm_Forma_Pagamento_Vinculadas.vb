' Maintains the payment methods linked to one header payment method, stored as numbered rows
' (CD_ITEM) of TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA. The header code and description come
' from frm_Forma_Pagamento, and every query here is scoped by that code. Toolbar buttons send the
' mapped shortcut key, so every action passes through the form's KeyDown dispatcher. From there it
' reaches Novo, Gravar, Relatorio, Alterar, Excluir or Cancelar, whose guards read the button
' enabled states set by Controla_Botoes. A numeric lbl_ID means a saved row is loaded. Saving
' always ends in Localizar, which reloads the row, the header and the grid, then calls
' Controla_Botoes(4), where screen snapshots are compared to write change history.
Imports ADODB
Public Class frm_Forma_Pagamento_Vinculadas

    ''' <summary>
    ''' Recordset for the row being edited. Localizar opens it over the SEL_ view by CD_ID, and
    ''' Gravar opens it over the table with CD_ID = 0 when it needs an empty set for AddNew. Novo(2)
    ''' and FormClosed close it.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Passed to Procedures.Get_Permissao_Usuario during Load. Its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR fields are then read by Controla_Botoes, Relatorio and FormClosing, so it must
    ''' stay open for the life of the form.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Set to the grid row index on double-click and decreased by one after a single delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Filled by Carrega_Configuracoes_Filial; it falls back to 2 when the stored value is not
    ''' numeric and stays 0 when no filial row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    Private frm_Detalhamento As String = ""
    ''' <summary>
    ''' Screen snapshots used by Controla_Botoes(4) to record change history. A one-element array,
    ''' as left by ReDim (0), means "no previous snapshot", and in that state nothing is written.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Read once in Load from the system configuration; txt_FrPagto_Validating uses it to choose
    ''' which lookup query checks the typed code.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False
    ''' <summary>
    ''' Opens the permission row for this form name and the current user, and marks the title as
    ''' read-only when insert, delete and update are all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking query runs; the same
            ' pattern recurs throughout the form.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Sequencia = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                          "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Sequencia)
            Sequencia = String.Empty

            ' If the query returns no row, reading Fields at EOF raises an ADO error, which the
            ' Catch below reports.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        Try
            ' Images are taken by fixed index from the shared list on frm_Principal, so the order
            ' of that list must not change.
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

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button states for a screen mode: 1 is a new entry, 3 is editing a loaded row,
    ''' 4 is browsing after a load. Any other value leaves the controls as they are and only resets
    ''' the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)


        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with no insert, delete or update rights gets disabled fields and edit buttons
            ' whatever mode is requested; btn_Cancelar is left untouched in this branch.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    ' New entry: fields become editable only with insert permission. Excluir stays
                    ' enabled so an unsaved entry can be abandoned through the delete path.
                    Case 1
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots means the first Case 4 after a new row is saved
                        ' only takes a baseline and writes no history for the insert.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_FrPagto.Enabled = True Then

                            txt_FrPagto.Focus()
                        End If

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Editing: without update permission nothing changes, so the screen stays in
                    ' browse mode.
                    Case 3
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then

                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If

                    ' Browse mode after a row is loaded: fields are locked, and Novo and Editar
                    ' follow the insert and update permissions.
                    Case 4
                        Procedures.Habilita_Campo(2, Me)

                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the screen. If a prior snapshot exists (length above
                        ' 1), the differences are written under this table and lbl_ID, and the new
                        ' snapshot becomes the baseline. Example: double-click a row (no baseline)
                        ' and the load only stores a baseline; edit and save, then Localizar calls
                        ' this again and the history is written.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the report of linked methods for the current header. An unsaved entry is saved first,
    ''' and the report is abandoned if the save did not produce an ID.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If Not IsNumeric(lbl_ID.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' With update permission, a disabled Editar button only happens in modes 1 and
                    ' 3, so it means unsaved edits are on screen.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered by the header code in ed_Entidade; a non-numeric value makes
            ' CLng throw, which the Catch reports.
            Variaveis.Ds_Formula_Relatorio = "{SEL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA.CD_FORMA_PAGAMENTO} = " & CLng(ed_Entidade.Text)
            Procedures.Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The enabled check makes the shortcut key obey the same permissions as the button.
    ''' </summary>
    Private Sub Alterar()

        Try
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If Me.txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved row is reloaded from the database through Localizar; an unsaved
    ''' entry is reset back to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then
                Variaveis.Codigo_Pesquisado = CLng(lbl_ID.Text)

                Localizar()
            Else
                Procedures.Type_Cast(Me)

                Controla_Botoes(1)
            End If

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded row after confirmation, or abandons an unsaved entry. In either case the
    ''' grid is then reloaded and the screen returns to a fresh entry.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If (IsNumeric(lbl_ID.Text)) Then

                ' DefaultButton2 makes No the default, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Dependente : " & txt_FrPagto.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Loading_Inicia(False)
                    ' The delete is keyed on header code plus item number, not CD_ID, so ed_Item
                    ' must still hold the stored item number.
                    Deleta_Dados("TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA", "(CD_FORMA_PAGAMENTO = " & CLng(ed_Entidade.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                End If

                Linha_Atual -= 1

                ' Renumbers the remaining items so they stay contiguous. For example, items 1, 2,
                ' 3 with 2 deleted become 1 and 2, which keeps the row selection in
                ' Carrega_Grid_Itens in line.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Carrega_Totais_Itens()
            ' Novo(2) closes the row recordset, so the next Gravar opens a fresh empty one instead
            ' of writing to the deleted row.
            Novo(2)

            If Me.txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If

            st_Status.Text = "Pronto."


        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the entry and then inserts or updates it; a numeric lbl_ID selects update,
    ''' otherwise insert. When done, it reloads the row through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Sequencia As String = ""

        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' The Tab moves focus off the field being typed in, which fires that field's
            ' Validating lookup and its ErrorProvider message.
            SendKeys.Send("{TAB}")
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_FrPagto.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A method cannot be linked to itself: with header 5 and 5 typed here, an error is
            ' flagged and the save stops below.
            If Trim(txt_FrPagto.Text) = Trim(ed_Entidade.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não pode ser Igual ao Cabeçalho é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This catches errors set just above and any error still left by
            ' txt_FrPagto_Validating.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' The loading indicator started here is closed by Loading_Fim inside
            ' Carrega_Grid_Itens, reached through Localizar.
            Loading_Inicia(False)

            With TbEntidades_Dependentes
                ' A closed recordset, or an open one while the entry is new, is reopened on the
                ' empty CD_ID = 0 set, so AddNew never writes over a row left from an earlier
                ' load. With a numeric ID, the row opened by Localizar is updated in place.
                If .State = 0 Then
                    Sequencia = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_ID = 0)"
                    .Open(Sequencia, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sequencia = String.Empty
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    Sequencia = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_ID = 0)"
                    .Open(Sequencia, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sequencia = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then

                    ' Only inserts record the creating user and draw a new item number from
                    ' Busca_MaxItem, limited to this header's rows.
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario

                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA", "CD_FORMA_PAGAMENTO = " & CLng(ed_Entidade.Text))
                End If

                ' The updating user and the server-side timestamp are set on every save, for
                ' inserts and updates alike.
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario

                .Fields("CD_FORMA_PAGAMENTO").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_FORMA_PAGAMENTO_VINCULADA").Value = txt_FrPagto.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_ID.Text) Then
                ' After Update, the new CD_ID is read back from the recordset. Both branches
                ' reload through Localizar, which refreshes the grid and runs the history
                ' snapshot.
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Variaveis.Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                Variaveis.Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If

            If X_Novo_Registro_Item Then
                ' When the X_Novo_Registro_Item flag is set, the New key is sent so another entry
                ' starts right after the save.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' A pending edit is cancelled only when the recordset is open and positioned on a row,
            ' so that the error path itself does not raise.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose CD_ID is in Variaveis.Codigo_Pesquisado into the screen. Zero means
    ''' nothing is pending and the call does nothing.
    ''' </summary>
    Private Sub Localizar()
        Dim Sequencia As String

        Try
            If Variaveis.Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbEntidades_Dependentes
                If .State = 1 Then .Close()

                ' The SEL_ view supplies the login and description columns read below, which the
                ' base table does not have.
                Sequencia = "SELECT * FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_ID = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(Sequencia, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Clearing the pending ID right after the open stops a later call from reloading
                ' the same row by accident.
                Variaveis.Codigo_Pesquisado = 0
                Sequencia = String.Empty

                ' Each column is copied only when it holds a valid number, date or non-null value,
                ' so a null column leaves its control as it was.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO_VINCULADA").Value) Then
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO_VINCULADA").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO_VINCULADA").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO_VINCULADA").Value
            End With

            ' Stores the focused control's text; txt_FrPagto_Validating compares against it and
            ' skips the database lookup when the code is unchanged.
            If ActiveControl IsNot Nothing Then
                Variaveis.txt_DescCampo = ActiveControl.Text
            End If

            ' Controla_Botoes(4) runs last so its screen snapshot is taken after the header, the
            ' row and the grid are all filled in.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new entry. Comando 0 is a user request: it obeys btn_Novo and offers to save edits
    ''' in progress. Comando 2 is used after deletes and closes the row recordset. Any other value
    ''' skips both steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                Else
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            If Comando = 2 Then
                With TbEntidades_Dependentes
                    If .State = 1 Then .Close()
                End With
            End If

            Procedures.Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header code and description from the controls of frm_Forma_Pagamento, so that
    ''' form must be loaded. Every query here is then filtered by ed_Entidade.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Forma_Pagamento.lbl_Cod.Text
            lab_Entidade.Text = frm_Forma_Pagamento.txt_FrPagto.Text

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current header and then runs the field formatting step.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try
            Carrega_Grid_Itens()
            Formata_Campos()

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Binds all of the header's rows, ordered by CD_ITEM, to the grid. It then selects the row
    ''' matching ed_Item, treating the item number as a 1-based position.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Dim Sequencia As String
        Dim d_Grid As New DataSet
        Dim b_Producao_Itens As New BindingSource

        Try
            Sequencia = "SELECT * FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_FORMA_PAGAMENTO = " & CLng(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Sequencia, d_Grid, "SEL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA", 0)

            With b_Producao_Itens
                .DataSource = d_Grid
                .DataMember = d_Grid.Tables("SEL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA").TableName

                dgv_Detalhamento.DataSource = b_Producao_Itens
            End With

            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    ' Items are kept contiguous from 1, so item 3 selects row index 2. An item
                    ' past the row count, such as 7 with 5 rows, selects the last row instead.
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If

            ' Closes the loading indicator opened by Gravar, Localizar or Excluir before they got
            ' here.
            Loading_Fim(False)

            Sequencia = String.Empty

            st_Status.Text = "Pronto."
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the header's items as 1, 2, 3… in their current CD_ITEM order by issuing one
    ''' UPDATE per row. The client-side recordset is read before any update, so the loop walks the
    ''' old numbers. For example, 1, 3, 4 become 1, 2, 3. If two rows share a number, the first
    ''' UPDATE renumbers both of them.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim Cm_Itens_Existentes As New ADODB.Recordset
        Dim Sequencia As String
        Dim Gv_Item As Integer

        Try
            With Cm_Itens_Existentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sequencia = "SELECT * FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA WHERE (CD_FORMA_PAGAMENTO = " & CLng(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Cm_Itens_Existentes, Sequencia)
            Sequencia = String.Empty

            ' A client cursor makes RecordCount reliable here; an empty header skips the loop.
            If Cm_Itens_Existentes.RecordCount > 0 Then
                Gv_Item = 1
                Cm_Itens_Existentes.MoveFirst()

                While Not Cm_Itens_Existentes.EOF
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA SET CD_ITEM = " & Gv_Item & " WHERE (CD_FORMA_PAGAMENTO = " & CLng(ed_Entidade.Text) & ") AND (CD_ITEM = " & CLng(Cm_Itens_Existentes.Fields("CD_ITEM").Value) & ")")

                    Gv_Item += 1

                    Cm_Itens_Existentes.MoveNext()
                End While
            End If

            Cm_Itens_Existentes.Close()

            Cm_Itens_Existentes = Nothing

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Turning off AutoGenerateColumns before the first binding in Load makes the grid use its
    ''' designer columns. These must include one named CD_ID, which the double-click and
    ''' multi-delete handlers read.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-value decimal places configured for the current company and filial.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Dim Rst As ADODB.Recordset
        Dim Sequencia As String

        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Rst = New ADODB.Recordset

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sequencia = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS " &
                        "WHERE CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Sequencia)
            Sequencia = String.Empty

            If Rst.RecordCount > 0 Then
                If IsNumeric(Rst.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = Rst.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

            End If

            Rst.Close()

            Rst = Nothing

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is adStateOpen; each recordset is closed only if open, because Close on a closed
    ''' recordset raises an error.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Vinculadas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Este evento é utilizado para liberar o form da memória


        Try

            With TbEntidades_Dependentes
                If .State = 1 Then .Close()
            End With
            TbEntidades_Dependentes = Nothing

            With TbEntidades
                If .State = 1 Then .Close()
            End With
            TbEntidades = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Procedures.Libera_Form(Me)

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher: both shortcut keys and toolbar buttons end up here. Each branch acts
    ''' only when Shift is not held and exits after the first match.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Vinculadas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Este evento é utilizado para identificar o tecla pressionada

        Try
            ' Novo(0) returns early when btn_Novo is disabled, so the key obeys insert permission.
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Novo(0)

                If Me.txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Gravar(0)

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then

                e.Handled = False
                Alterar()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then

                e.Handled = False
                Excluir()

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then

                e.Handled = False
                If Me.txt_FrPagto.Enabled = True Then
                    txt_FrPagto.Focus()
                End If

                Cancelar()

                Exit Sub
            End If

            ' Shows table information for both the table that is written and the view that is
            ' read.
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then

                e.Handled = False
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA", "SEL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA")

                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then

                e.Handled = False
                Me.Close()

                Exit Sub
            End If

        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Forma_Pagamento_Vinculadas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'Este evento é utilizado para identificar se o usuário pressionou a tecla Enter ou Tab para simular o SendKeys(TAB)

        Try
            Procedures.Enter_Tab(Me, e)
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened by a caller tagged CHAMOU_CADASTRO with a pending ID, the form loads that row at
    ''' its current size; otherwise it opens maximized.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Vinculadas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Frm_Origem As String

        Try
            Frm_Origem = Variaveis.frm_Nome

            Select Case Frm_Origem
                Case "CHAMOU_CADASTRO" : If Variaveis.Codigo_Pesquisado > 0 Then Localizar() Else Me.WindowState = FormWindowState.Maximized
                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' them. Connections must be set before any recordset opens. Header alignment must be applied
    ''' before the grid is bound, and the header code must be set before the grid query uses it.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Vinculadas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Este evento é utilizado para carregar informações do formulário

        Try

            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            ' Keeps the caller name captured at load time, since Variaveis.frm_Nome is shared and
            ' other screens overwrite it.
            frm_Detalhamento = Variaveis.frm_Nome

            ' Esta função é definida para Carregar as Configurações para o formulário
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Filial()

            'Esta função é definida para criar evento para os Textbox
            Procedures.Cria_TxtFoco(Me)

            ' Coloque aqui qualquer opção que deva ser definida ainda durante o carregamento do formulário.
            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            ' Falls back to False if the configuration query yields nothing; the value decides
            ' which lookup txt_FrPagto_Validating runs.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            'Definir aqui o estado habilitado ou desabilitado dos objetos contidos no formulário
            Novo(0)

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks whether to save when a user with update rights closes the form while editing. The form
    ''' stays open while any ErrorProvider error remains.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_Vinculadas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, the YesNoCancel style,
                    ' and DefaultButton3 makes Cancel the default answer.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)

                        ' Yes saves; Cancel keeps the form open and skips the error check below;
                        ' No clears errors, and the form disposes itself when the MDI parent is
                        ' closing.
                        Case MsgBoxResult.Yes : Gravar(0)
                        Case MsgBoxResult.Cancel : e.Cancel = 1 : Exit Sub
                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' This also runs after Yes, so a save that failed validation keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--[Tratamento de arquivos da Barra de Menus]---------------------------------------------------

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        'Call the KeyDown event of the form

        Try
            ' Busca_Descricao_Tecla gives the SendKeys name of the configured key, and braces make
            ' it a named key. This routes the click through KeyDown so the same guards apply; the
            ' buttons below do the same with their own keys.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        'Call the KeyDown event of the form

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    '--[Definição dos controles]--------------------------------------------------------------------
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        ' Loads the clicked row by its CD_ID column.
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            ' Clearing the baseline stops the first load of a different row from writing history
            ' that compares it with the previous row.
            ReDim Vetor_Dados_Anterior(0)

            Localizar()

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History needs a saved row; frm_Nome is set to this form's name before the search window
        ' opens.
        If IsNumeric(lbl_ID.Text) Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        Else
            Exit Sub
        End If
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ' Shows the field hint while the field has focus; SemFocus below undoes it when focus
        ' leaves.
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try
            ' The configured lookup key opens the same search window as the button beside the
            ' field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If

        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Each typed character code is passed through Numeros and replaced by the code it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the typed payment-method code against the database and shows its description. Only a
    ''' numeric code with no matching record sets e.Cancel and keeps focus; an empty or non-numeric
    ''' value is flagged but lets focus leave.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Dim CmFrPagto As ADODB.Recordset
        Dim Sequencia As String

        Try
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            ' An unchanged value, as recorded by Localizar in txt_DescCampo, needs no lookup.
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                CmFrPagto = New ADODB.Recordset

                With CmFrPagto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With



                If (validarFiliaisCarteiraPagamento) Then
                    ' Either query must return a DS_FORMA_PAGAMENTO column, because it is read
                    ' below. The default query accepts only active methods (X_ATIVO = 1).
                    Sequencia = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    Sequencia = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text) & " AND X_ATIVO = 1"
                End If

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, CmFrPagto, Sequencia)
                Sequencia = String.Empty

                If CmFrPagto.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = CmFrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    ' An empty message clears the error icon on the field.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                CmFrPagto.Close()
                CmFrPagto = Nothing

            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try
            ' Tags the request with this form's name plus _FrPagto in Variaveis.frm_Nome before
            ' opening the shared search window.
            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every linked method of the header, one row at a time by CD_ID. The grid is not
    ''' rebound until after the loop, so row indexes stay stable while it runs. No renumbering is
    ''' needed because no items remain.
    ''' </summary>
    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click

        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If MsgBox("Confirma Exclusão de Todas as Formas de Pagamento Autorizadas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            For I = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                Deleta_Dados("TBL_FINANCEIRO_FORMAS_PAGAMENTO_VINCULADA", "(CD_ID = " & dgv_Detalhamento.Rows(I).Cells("CD_ID").Value & ")")
            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Carrega_Totais_Itens()
            ' Novo(2) closes the row recordset so that no deleted row is still held for the next
            ' save.
            Novo(2)

            If Me.txt_FrPagto.Enabled = True Then
                txt_FrPagto.Focus()
            End If


            st_Status.Text = "Pronto."


        Catch Ex As Exception

            Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
