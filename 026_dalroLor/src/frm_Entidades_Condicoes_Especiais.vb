' Maintains the rows of TBL_ENTIDADES_CONDICOES_ESPECIAIS for the entity open in frm_Clientes.
' Each row holds a payment form, an optional material and subgroup, a sale value and a discount
' percentage, numbered per entity by CD_ITEM. Load reads the user's permissions into TbPermissoes,
' the branch's decimal places and a system flag, fills the header and grid, then starts a blank
' record with Novo(0). Toolbar buttons only send their shortcut key, so the form's KeyDown handler
' dispatches every command to Novo, Gravar, Relatorio, Alterar, Excluir or Cancelar. Gravar writes
' through TbEntidades_Dependentes and reloads the row via Localizar, which repaints the fields,
' refreshes count and grid, and calls Controla_Botoes(4); the global Codigo_Pesquisado carries the
' CD_ID to load and is reset to 0 there, and a disabled btn_Editar is how Novo, Relatorio and
' FormClosing detect unsaved editing.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports ADODB
Imports dalroLor.Funcoes


Public Class frm_Entidades_Condicoes_Especiais

    ''' <summary>
    ''' Recordset used both to write and to read the current row: Localizar opens it on the SEL_
    ''' view for one CD_ID, and Gravar updates that same open row when the record exists, or reopens
    ''' it empty on the table to add a new one.
    ''' </summary>
    Dim TbEntidades_Dependentes As New ADODB.Recordset
    ''' <summary>
    ''' Holds the per-entity row count; it is opened once, when its Source is still empty, and
    ''' afterwards only requeried, so the entity code in its SQL is fixed by the first call.
    ''' </summary>
    Dim TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' The permission row for this form and user, filled in Load by Get_Permissao_Usuario; its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags drive Controla_Botoes, Relatorio and FormClosing,
    ''' so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index taken on double-click and lowered by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Decimal places for VL_VENDA read from the branch configuration; stays 0 if the branch row is
    ''' missing, and Formata_Campos only formats the values 0 to 7.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Screen snapshot taken by the latest Controla_Botoes(4) call, compared with the previous one
    ''' to record change history.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous Controla_Botoes(4) call; a length of 1, as after ReDim (0) in
    ''' Controla_Botoes(1), means there is nothing to compare against yet.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form name and the logged-in user and, when insert,
    ''' delete and alter are all False, appends " - SOMENTE LEITURA" to the window title; any error,
    ''' including reading fields of an empty result, goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()


            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Tabela_SQL As String

            Tabela_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" &
                Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Tabela_SQL)
            Tabela_SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " &
                MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by position in the shared frm_Principal.img_Menus list, so reordering
    ''' that list changes these icons.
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

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field and button state for a mode: 1 for a new record, 3 for editing, 4 after a record
    ''' is located; any other value only runs the read-only check. When all three permission flags
    ''' are False, fields go through Habilita_Campo(2, Me) and New, Save, Edit and Delete are
    ''' disabled, whatever the mode. Enabled receives 0 or 1, which convert to False or True.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = 0
                btn_Salvar.Enabled = 0
                btn_Editar.Enabled = 0
                btn_Excluir.Enabled = 0

            Else
                Select Case Comando
                    Case 1

                        ' Without insert permission the blank record stays under Habilita_Campo(2,
                        ' Me) with Save disabled. Delete is enabled alongside Save because
                        ' Excluir, on a record with no ID, asks to cancel the entry instead of
                        ' deleting.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = 1
                            btn_Excluir.Enabled = 1

                        Else

                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = 0
                            btn_Excluir.Enabled = 0
                        End If

                        ' Clearing both snapshots means the Controla_Botoes(4) that follows a
                        ' first save finds no previous snapshot and records no history for the new
                        ' row.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = 0
                        btn_Editar.Enabled = 0
                        btn_Cancelar.Enabled = 1

                        If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        'EDITAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = 1
                            btn_Editar.Enabled = 0

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = 1
                            Else
                                btn_Excluir.Enabled = 0
                            End If

                            btn_Cancelar.Enabled = 1
                        End If

                    ' After a locate, btn_Editar is re-enabled when allowed; an enabled Edit
                    ' button is the "not editing" state that Novo, Relatorio and FormClosing test.
                    Case 4
                        'LOCALIZAR
                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = 1
                        Else
                            btn_Novo.Enabled = 0
                        End If

                        btn_Salvar.Enabled = 0

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = 1
                        Else
                            btn_Editar.Enabled = 0
                        End If

                        btn_Excluir.Enabled = 0
                        btn_Cancelar.Enabled = 0

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a new snapshot and, when one from an earlier locate exists, hands
                        ' both with the table name and lbl_ID to Grava_Vetor_Dados_Tela. Example:
                        ' locate a row, edit, save; Gravar calls Localizar, this branch then
                        ' compares the post-save screen with the pre-edit one. The new snapshot
                        ' then becomes the previous one.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me,
                            "TBL_ENTIDADES_CONDICOES_ESPECIAIS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the entity's rows. A record with no ID is saved first and, if it still has no ID
    ''' because validation or permissions stopped Gravar, printing is abandoned. An existing record
    ''' being edited, shown by a disabled Edit button, is offered for saving when the user may
    ''' alter.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_ID.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The global report filter restricts the report to the current entity code; CLng
            ' raises on a non-numeric ed_Entidade, and the catch reports it.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_CONDICOES_ESPECIAIS.CD_ENTIDADE} = " & CLng(ed_Entidade.Text)

            Call Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks btn_Editar so the edit shortcut cannot bypass the button state set from permissions.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not btn_Editar.Enabled Then Exit Sub
            Call Controla_Botoes(3)

            If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' An existing record is reloaded from the database through Localizar, dropping unsaved edits;
    ''' a new record is reset with Type_Cast and restarted in new-record mode.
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

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current row or, for a record with no ID, confirms cancelling it; both paths then
    ''' refresh the totals and grid and call Novo(2). The Delete button's enabled state, set by
    ''' Controla_Botoes, is the permission gate, since the shortcut reaches this method directly.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Dependente : " & txt_FrPagto.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                ' Rows are deleted by entity and item number, not by CD_ID, so item numbers must
                ' be unique per entity; Atualiza_Item then closes the gap left in the numbering.
                Call Deleta_Dados("TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                Linha_Atual -= 1

                Call Atualiza_Item()

            Else
                'Se novo registro, pergunta se quer cancelar
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates and writes the current row, then reloads it through Localizar so the screen shows
    ''' view-joined descriptions and the buttons return to locate mode. The disabled-Save guard
    ''' makes the save shortcut a no-op in read-only or browse mode. Comando is not read here.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            ' The Tab keystroke moves focus off the current field, and the Application.DoEvents
            ' calls below let that field's Validating handler run, setting or clearing its error
            ' before the error check.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the payment form is required here; the other fields add errors to the shared
            ' ErrorProvider from their own Validating handlers, and any pending error stops the
            ' save below.
            If Not IsNumeric(txt_FrPagto.Text) Then
                'Campos Obrigatórios
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Tabela_SQL As String = ""

            With Me.TbEntidades_Dependentes
                ' A closed recordset is opened on a query matching no row (CD_ID = 0), giving an
                ' empty updatable set for AddNew. If it is already open, a new record reopens it
                ' the same way; an existing record keeps the row Localizar opened and is updated
                ' in place.
                If .State = 0 Then

                    Tabela_SQL = "SELECT * FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ID = 0)"

                    .Open(Tabela_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Tabela_SQL = String.Empty

                Else

                    If Not IsNumeric(lbl_ID.Text) Then

                        .Close()

                        Tabela_SQL = "SELECT * FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ID = 0)"

                        .Open(Tabela_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        Tabela_SQL = String.Empty
                    End If
                End If

                ' Only new rows get the creating user and an item number from Busca_MaxItem for
                ' this entity; CD_USUARIOAT and the date are stamped on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & CLng(ed_Entidade.Text))
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text

                ' Material and subgroup are optional: non-numeric text, including empty, is stored
                ' as NULL.
                If IsNumeric(txt_Produto.Text) Then
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                Else
                    .Fields("CD_MATERIAL").Value = DBNull.Value
                End If

                If IsNumeric(txt_SubGrupo.Text) Then
                    .Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
                Else
                    .Fields("CD_SUBGRUPO").Value = DBNull.Value
                End If

                ' CDbl is safe to apply because Formata_Campos, called above, replaces non-numeric
                ' text in both fields with 0.
                .Fields("VL_VENDA").Value = CDbl(txt_VlVenda.Text)
                .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row the generated CD_ID is read back from the recordset after Update. Both
            ' branches then reload by ID, which also runs Controla_Botoes(4) and disables Save.
            If Not IsNumeric(lbl_ID.Text) Then

                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                Codigo_Pesquisado = lbl_ID.Text

                Call Localizar()
            Else

                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When the global X_Novo_Registro_Item is set, the new-record shortcut is sent so
            ' entry continues with a blank record.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Drops pending field changes on the open recordset so a failed save does not carry
            ' into the next Update.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the row whose CD_ID is in Codigo_Pesquisado into the controls; 0 means nothing to
    ''' load. Type_Cast runs first, so a column that is NULL or non-numeric leaves the control as
    ''' Type_Cast set it. If no row matches, reading fields at EOF raises and the catch reports it.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Tabela_SQL As String = ""

            With Me.TbEntidades_Dependentes
                If .State = 1 Then .Close()

                Tabela_SQL = "SELECT * FROM DBO.SEL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ID = " & Codigo_Pesquisado & ")"

                .Open(Tabela_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Reset right after use so a later Shown or Cancelar does not reload a stale ID.
                Codigo_Pesquisado = 0
                Tabela_SQL = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value


                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                If IsNumeric(.Fields("CD_SUBGRUPO").Value) Then txt_SubGrupo.Text = .Fields("CD_SUBGRUPO").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                If IsNumeric(.Fields("VL_VENDA").Value) Then txt_VlVenda.Text = .Fields("VL_VENDA").Value
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Login names and descriptions come from joins in the SEL_ view; the table itself
                ' only holds the codes.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
            End With

            ' Validating handlers exit when the field text equals txt_DescCampo, so storing the
            ' focused control's loaded text here keeps that field from re-running its lookup for a
            ' value just read from the database.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is the user's new-record command and is gated by btn_Novo;
    ''' Comando 2 comes from Excluir and closes TbEntidades_Dependentes so the next Gravar reopens
    ''' it empty instead of updating the deleted row.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then 'Comando Zero é Padrão.

                If Not btn_Novo.Enabled Then Exit Sub

                'Pergunta se estava editando um registro, para salvar antes de começar outro.
                If Not btn_Editar.Enabled Then
                    ' All statements after Then belong to the single-line If: only when the user
                    ' chooses to save, a Save button still enabled afterwards means Gravar stopped
                    ' on validation, so the unsaved record is kept instead of being cleared.
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0) : If btn_Salvar.Enabled Then Exit Sub
                End If
            End If

            If Comando = 2 Then 'Deletar
                If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the entity code, name and CNPJ from the open frm_Clientes; the code copied into
    ''' ed_Entidade is what every query on this form filters by.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        'Essa rotina é utilizada ao Abrir a tela e ao preencher a ED_ITEM

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
            lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the number of rows the entity has in ed_TotalQuantidade, then reloads the grid and
    ''' reformats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Tabela_SQL As String

            If TbEntidades.Source = "" Then

                With TbEntidades
                    If .State = 1 Then .Close()

                    ' COUNT(*) returns 0 for an entity with no rows, so NR_QUANTIDADE is always a
                    ' number.
                    Tabela_SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE" &
                         " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ")"

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidades, Tabela_SQL)
                    Tabela_SQL = String.Empty

                End With
            End If

            With TbEntidades
                ' Requery re-runs the SQL fixed when the recordset was first opened, so later
                ' calls pick up inserts and deletes for the same entity.
                .Requery()

                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value

            End With

            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns non-numeric sale value and discount text into 0, then formats both for display; Gravar
    ''' and the Validating handlers rely on the result being numeric.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlVenda.Text) Then txt_VlVenda.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

            ' The pattern is chosen by the branch's decimal places. Example with 2 places, in a
            ' culture using comma grouping and a dot decimal: "1234.5" becomes "1,234.50". A value
            ' outside 0 to 7 matches no Case and the text is left as typed.
            Select Case Numero_Casas_Decimais_Vl_Unitario

                Case 0
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#0")
                Case 1
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,#0.0")
                Case 2
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,##0.00")
                Case 3
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,###0.000")
                Case 4
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,####0.0000")
                Case 5
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,#####0.00000")
                Case 6
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,######0.000000")
                Case 7
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,#######0.0000000")
            End Select


            ' "Standard" gives grouping and two decimals, for example 5 becomes "5.00" in the same
            ' culture.
            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every view row of the entity, ordered by CD_ITEM, into the grid through a DataSet and
    ''' BindingSource, then highlights the row of the current item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Querry_SQL As String

            Dim Ds As New DataSet
            Dim Bs As New BindingSource

            Querry_SQL = "SELECT * FROM DBO.SEL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Querry_SQL, Ds, "SEL_ENTIDADES_CONDICOES_ESPECIAIS", 0)

            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_ENTIDADES_CONDICOES_ESPECIAIS").TableName

            dgv_Detalhamento.DataSource = Bs

            If dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                ' ed_Item is used as a 1-based row number, which holds because rows are ordered by
                ' CD_ITEM and Atualiza_Item keeps items numbered 1 to n. Example: 3 rows with
                ' ed_Item 2 selects index 1; ed_Item 5 exceeds the count and selects the last row,
                ' index 2.
                If IsNumeric(ed_Item.Text) Then
                    'Verifica se Linha que quero posicionar é Maior que o Total da Tabela
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If
            End If

            Call Loading_Fim(False)

            Dim Tabela_SQL As String = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the entity's items to 1, 2, 3... in their current CD_ITEM order. Example: after
    ''' deleting item 2 from 1, 2, 3, 4, the rows 1, 3, 4 become 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim TbSids As New ADODB.Recordset
            TbSids.ActiveConnection = ConexaoBd.CnBanco
            TbSids.CursorLocation = CursorLocationEnum.adUseClient

            Dim Tabela_SQL As String = "SELECT * FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSids, Tabela_SQL)
            Tabela_SQL = String.Empty

            With TbSids
                ' Walking in ascending order keeps updates from colliding: the k-th row's old
                ' number is at least k, earlier rows already hold 1 to k-1, and later rows are
                ' higher. Each UPDATE matches by entity and old CD_ITEM, read from the client-side
                ' copy taken before any update.
                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS SET CD_ITEM = " & Item & " WHERE (CD_ENTIDADE = " & CLng(ed_Entidade.Text) & ") AND (CD_ITEM = " & TbSids.Fields("CD_ITEM").Value & ")")

                        Item += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With

            TbSids = Nothing

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Header styles are set by column position, so columns 0 and 8 depend on the designer's column
    ''' order. Turning off AutoGenerateColumns before the grid is first bound in Load keeps only the
    ''' designer's columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the branch's decimal places for VL_VENDA and sets the grid's numeric format, for
    ''' example 3 gives "n3". A NULL setting falls back to 2; a setting of 0 keeps the grid's
    ''' format; a missing branch row leaves the field at 0 and the grid unchanged. It runs in Load
    ''' before the first Formata_Campos.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbSids As New ADODB.Recordset
            Dim Tabela_SQL As String

            With TbSids

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Tabela_SQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO " &
                "FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial &
                " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSids, Tabela_SQL)
                Tabela_SQL = String.Empty

                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then

                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value

                        If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                            dgv_Detalhamento.Columns("VL_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                        End If

                    Else
                        Numero_Casas_Decimais_Vl_Unitario = 2
                        dgv_Detalhamento.Columns("VL_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                    End If
                End If

                .Close()
            End With

            TbSids = Nothing

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes whichever of the three recordsets are open and releases them before Libera_Form, so
    ''' no cursor stays open on the shared connection after the form goes away.
    ''' </summary>
    Private Sub frm_Entidades_Condicoes_Especiais_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbEntidades_Dependentes.State = 1 Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = 1 Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central command dispatcher: each shortcut code, a global, runs its routine only when Shift
    ''' is not held. Toolbar clicks arrive here too, because the buttons send these same keys.
    ''' </summary>
    Private Sub frm_Entidades_Condicoes_Especiais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)

                If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

                Exit Sub

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)

                Exit Sub

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Call Relatorio()

                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False
                Call Alterar()

                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False
                Call Excluir()

                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                ' Focus moves to the payment field before cancelling, so validation tied to the
                ' field being left runs before the screen is reset.
                If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

                Call Cancelar()

                Exit Sub

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "SEL_ENTIDADES_CONDICOES_ESPECIAIS")

                Exit Sub

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()

                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Entidades_Condicoes_Especiais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When opened from a search with a chosen record ("CHAMOU_CADASTRO" and Codigo_Pesquisado &gt;
    ''' 0), that record is loaded; in every other case the window is maximized.
    ''' </summary>
    Private Sub frm_Entidades_Condicoes_Especiais_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    'Procura o Registro que foi chamado no Pesquisar
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Else
                    Me.WindowState = FormWindowState.Maximized

            End Select

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order matters: permissions come first because Controla_Botoes, reached through Novo, reads
    ''' TbPermissoes; the branch's decimals come before any formatting; both recordsets get their
    ''' connection before Carrega_Totais_Itens opens TbEntidades; the branch-validation flag is read
    ''' before the payment field can be validated.
    ''' </summary>
    Private Sub frm_Entidades_Condicoes_Especiais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            With Me.TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With Me.TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            ' The system flag decides which payment-form query txt_FrPagto_Validating builds.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Offers to save when the user may alter and a record is being edited. Yes saves; No clears
    ''' the error marks and, when the MDI parent is closing, disposes the form; Cancel keeps it
    ''' open. Users without alter permission close without a prompt.
    ''' </summary>
    Private Sub frm_Entidades_Condicoes_Especiais_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case vbYes
                            Call Gravar(0)

                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' A pending field error, for instance one left by a failed Gravar after Yes, keeps
                ' the form open; after No the errors were cleared, so closing proceeds.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

#Region "Rotinas do Menu"

    ''' <summary>
    ''' Each toolbar button sends its shortcut key, named by Busca_Descricao_Tecla and wrapped in
    ''' braces for SendKeys, so the KeyDown handler stays the single point where commands and their
    ''' guards run.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Loads the double-clicked grid row by its CD_ID cell and remembers its index; an empty grid
    ''' is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' History is only available for a saved record; frm_Nome is set to this form's name before the
    ''' log search opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If Not Microsoft.VisualBasic.IsNumeric(lbl_ID.Text) Then Exit Sub

        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub


    ''' <summary>
    ''' Focus hint and leave handling for the payment field go through ComFocus and SemFocus.
    ''' </summary>
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' The field-search key opens the same search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' The character code is passed through Numeros and the returned code replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the required payment form. Empty or non-numeric text sets an error and clears the
    ''' description without cancelling, so focus may leave but Gravar will refuse to save. A numeric
    ''' code with no match also cancels, keeping focus in the field.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating

        Try
            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            Else
                ' Unchanged since it was loaded or focused, so the earlier lookup result still
                ' stands.
                If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_FrPagto.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    Application.DoEvents()

                    Dim TbSids As New ADODB.Recordset
                    Dim Tabela_SQL As String
                    TbSids.ActiveConnection = ConexaoBd.CnBanco
                    TbSids.CursorLocation = CursorLocationEnum.adUseClient

                    ' With branch validation on, ValidarFiliaisFormaPagamento builds the query;
                    ' otherwise only active payment forms with this exact code are accepted.
                    If validarFiliaisCarteiraPagamento Then
                        Tabela_SQL = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        Tabela_SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSids, Tabela_SQL)
                    Tabela_SQL = String.Empty

                    If TbSids.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = TbSids.Fields("DS_FORMA_PAGAMENTO").Value
                        ' An empty message clears this field's error mark on the shared provider.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    TbSids.Close()
                    TbSids = Nothing

                Else
                    lbl_FrPagto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Try

            ' The "_FrPagto" suffix on frm_Nome is set before the generic search opens,
            ' distinguishing this field from the other lookups, which set frm_Nome to the plain
            ' form name.
            frm_Nome = Me.Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus

        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)

    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus

        Call SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_SubGrupo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Subgroup is optional: empty or non-numeric text clears the description and the error, and
    ''' only a numeric code that matches no subgroup cancels leaving the field.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating

        Try
            If txt_SubGrupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SubGrupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Grupo."
                Application.DoEvents()

                Dim TbSids As New ADODB.Recordset
                Dim Tabela_SQL As String
                TbSids.ActiveConnection = ConexaoBd.CnBanco
                TbSids.CursorLocation = CursorLocationEnum.adUseClient

                Tabela_SQL = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSids, Tabela_SQL)
                Tabela_SQL = String.Empty

                If TbSids.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    lbl_SubGrupo.Text = TbSids.Fields("DS_SUBGRUPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbSids.Close()
                TbSids = Nothing

            Else

                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)

            End If


        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlVenda_GotFocus(sender As Object, e As EventArgs) Handles txt_VlVenda.GotFocus

        Call ComFocus(Me, txt_VlVenda, "Valor de Venda.", 0)

    End Sub

    Private Sub txt_VlVenda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlVenda.KeyPress

        ' NumerosD receives the typed code and the control's current text, and its result replaces
        ' the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlVenda_LostFocus(sender As Object, e As EventArgs) Handles txt_VlVenda.LostFocus

        Call SemFocus(Me, txt_VlVenda, 1)

    End Sub

    ''' <summary>
    ''' Reformats after a change; a value above 0 clears the field's error, while 0 leaves any
    ''' existing error mark untouched.
    ''' </summary>
    Private Sub txt_VlVenda_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlVenda.Validating

        Try
            If txt_VlVenda.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

            ' The formatted text is converted to a number for the comparison with 0.
            If txt_VlVenda.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlVenda, "", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        Call SemFocus(Me, txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a material code or a barcode. A numeric entry matching CD_MATERIAL or CD_CODBARRA
    ''' fills the description and replaces the text with CD_MATERIAL, so a scanned barcode is stored
    ''' as the material code; with several matches the first row is used. Other non-empty text opens
    ''' the material search and, if the field is still not numeric afterwards, it is cleared. Empty
    ''' text clears the description and the error.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating

        Try

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then

                Dim tbMaterial As New Recordset
                Dim sql As New StringBuilder

                tbMaterial.ActiveConnection = ConexaoBd.CnBanco
                tbMaterial.CursorLocation = CursorLocationEnum.adUseClient

                sql.AppendLine("SELECT MATERIAL.CD_MATERIAL, MATERIAL.DS_MATERIAL, UNIDADE.DS_ABREVIATURA FROM TBL_MATERIAIS MATERIAL INNER JOIN TBL_MATERIAIS_UNIDADE UNIDADE")
                sql.AppendLine(String.Format("ON MATERIAL.CD_UNIDADE = UNIDADE.CD_UNIDADE WHERE CD_MATERIAL = {0} OR CD_CODBARRA = '{1}'", txt_Produto.Text, txt_Produto.Text))

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbMaterial, sql.ToString)

                If tbMaterial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Produto.Text = tbMaterial.Fields("DS_MATERIAL").Value
                    txt_Produto.Text = tbMaterial.Fields("CD_MATERIAL").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

                tbMaterial.Close()
                tbMaterial = Nothing

            ElseIf txt_Produto.Text <> "" Then

                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus

        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)

    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown

        ' Enter in the last field offers to save, with No as the default button.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then Call Gravar(0)
        End If

    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus

        Call SemFocus(Me, txt_PrDesconto, 1)

    End Sub

    ''' <summary>
    ''' Reformats only when the text differs from the value recorded as txt_DescCampo.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating

        If txt_PrDesconto.Text = txt_DescCampo Then Exit Sub
        Call Formata_Campos()

    End Sub

    ''' <summary>
    ''' Read once in Load from TBL_CONFIGURACOES_PADRAO_SISTEMA; True makes the payment-form lookup
    ''' use ValidarFiliaisFormaPagamento.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False
End Class
