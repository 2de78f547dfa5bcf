' Edits the export rows for one item of the invoice open in frm_Notas_Faturamento and
' frm_Notas_Faturamento_Itens, whose controls supply the launch code and item number. Each row
' holds a declaration number, an export registration number, a received NF-e key and an exported
' quantity. Toolbar clicks send the configured shortcut key, and the KeyDown handler maps each key
' to Novo, Gravar, Alterar, Excluir, Cancelar or Close, so clicks and shortcuts pass the same
' permission guards. Localizar reads a row through the SEL_ view into TbComissaoItens, and Gravar
' writes through that same recordset. Controla_Botoes switches between new, edit and browse modes,
' and the shared Codigo_Pesquisado carries the item number to look up until a search resets it.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.DBO

Public Class frm_Notas_Faturamento_Itens_Exportacao_Draw

    ''' <summary>
    ''' Recordset for the row on screen. Localizar opens it on the view, and Gravar reuses it while
    ''' it is still open, so an edit updates the row that was last loaded. Novo(2) closes it so the
    ''' next save opens a fresh one.
    ''' </summary>
    Dim TbComissaoItens As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Given the shared connection and a client cursor in Load, and closed and released in
    ''' FormClosed.
    ''' </summary>
    Dim TbComissao_Total As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' The user's permission row, filled by Get_Permissao_Usuario in Load and read with the ! field
    ''' syntax. Controla_Botoes and FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so
    ''' it must be loaded before either runs.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Index of the grid row to reselect after the grid reloads. A double-click sets it, and
    ''' Excluir lowers it by one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer
    Private _context As BancoContexto
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(1) resets both to one-element arrays,
    ''' and Controla_Botoes(4) logs only when the previous snapshot is longer than that.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim _notaVendaServico As NotaVendaServico

    ''' <summary>
    ''' Takes the toolbar icons by position from the main form's shared image list, so the indices
    ''' must match that list's order.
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

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sets the toolbar and field state for a mode: 1 enters new-record mode, 3 enters edit mode, 4
    ''' enters browse mode after a record is loaded. A user with none of the three rights always
    ''' gets read-only fields and disabled action buttons, whatever the mode.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Any Comando other than 1, 3 or 4 falls through with no change.
                Select Case Comando

                    Case 1

                        ' Without the insert right the new-record screen stays read-only, so
                        ' Gravar's btn_Salvar guard blocks the save.
                        If TbPermissoes!X_INCLUIR = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Excluir.Enabled = True

                        Else

                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Collapsing both snapshots to one element marks the screen as not yet
                        ' loaded. The next browse call then only records a baseline and writes no
                        ' log entry.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_NrDeclaracao.Enabled = True Then

                            txt_NrDeclaracao.Focus()

                        End If

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        ' Without the change right this case changes nothing, so the buttons stay
                        ' as browse mode left them.
                        If TbPermissoes!X_ALTERAR = True Then

                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    Case 4

                        Habilita_Campo(2, Me)

                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Browse mode is reached after every load, so this snapshot becomes the
                        ' baseline for the next one. For example, Novo then Localizar stores a
                        ' baseline without logging. Editing, saving and reloading then compares
                        ' the new screen with it and logs the difference for lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' Array assignment copies the reference, so both names point at the same
                        ' snapshot until the next call replaces Vetor_Dados_Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub Relatorio()

    End Sub
    ''' <summary>
    ''' Reached from the edit shortcut. The btn_Editar guard keeps a shortcut from bypassing a
    ''' disabled button.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)

            If txt_NrDeclaracao.Enabled = True Then

                txt_NrDeclaracao.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' With a saved record on screen (lbl_ID numeric), the record is read again from the database
    ''' by its item number, which drops unsaved edits. Otherwise the form is reset to an empty new
    ''' record.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) Then

                Codigo_Pesquisado = ed_Item.Text
                Localizar()

            Else

                Type_Cast(Me)
                Controla_Botoes(1)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Deletes the loaded row after confirmation. For an unsaved record it only confirms discarding
    ''' the entry. Both paths then reload the grid and return to new-record mode.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then

                ' MsgBox returns 7 for No, so a No answer leaves without deleting.
                If MsgBox("Confirma Exclusão da Comissão do Vendedor : " & txt_NrDeclaracao.Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = 7 Then Exit Sub

                Loading_Inicia(False)

                ' The row is addressed by launch code, invoice item number and export item number,
                ' the same three values Localizar filters on.
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", ("(CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM_NF = " & lab_NrItem_Venda.Text & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")"))

                ' Moves the remembered grid row up one so the selection lands on the row before
                ' the deleted one after the reload.
                Linha_Atual = Linha_Atual - 1

                ' Closes the gap in CD_ITEM numbering left by the delete before the grid is
                ' reloaded.
                Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = 7 Then Exit Sub

            End If

            Carrega_Grid_Itens()

            ' Comando 2 closes TbComissaoItens so it no longer points at the deleted row, and
            ' skips the save prompt that Comando 0 shows.
            Novo(2)

            If txt_NrDeclaracao.Enabled = True Then

                txt_NrDeclaracao.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Validates and then saves the screen through TbComissaoItens, inserting when lbl_ID is not
    ''' numeric and updating otherwise. It then reloads the saved row through Localizar so the
    ''' screen shows the stored values and returns to browse mode.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Try

            Dim Ds_Sql As String = ""

            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a TAB keystroke to move focus off the current field. Formata_Campos is also
            ' called directly so the quantity text is normalised before it is read below.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Clears any earlier error on the declaration field so the check below starts fresh on
            ' every save.
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, String.Empty, ErrorIconAlignment.MiddleLeft)

            If String.IsNullOrEmpty(txt_NrDeclaracao.Text) Then

                ' The declaration number is required only for the CFOP codes listed below. For
                ' example, an empty field on an item whose CFOP is "3.211" sets the error and
                ' stops the save. With any other CFOP the empty value is saved as NULL. The
                ' zero-padded item number such as "0000003" converts to 3 here.
                Dim cfop As String = _notaVendaServico.RetornaCfopDoItem(CInt(ed_Lancamento.Text), CInt(lab_NrItem_Venda.Text))

                If cfop = "7.127" OrElse cfop = "7.211" OrElse cfop = "3.127" OrElse cfop = "3.211" Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número Declaração (nDraw) é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Stops the save while any control still carries an ErrorProvider message, then moves
            ' focus to the first one.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbComissaoItens

                ' When no recordset is open, the table is opened with a CD_ID = 0 filter only to
                ' get an updatable recordset with the table's columns for AddNew. When one is
                ' open, the row Localizar loaded is reused.
                If .State = 0 Then

                    Ds_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO WHERE (CD_ID = 0)"
                    .Open(Ds_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Ds_Sql = String.Empty

                End If

                If Not IsNumeric(lbl_ID.Text) Then

                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                    ' The export item number for a new row comes from Busca_MaxItem over the rows
                    ' with the same launch code and invoice item. Carrega_Dados_Cabecalho copies
                    ' lbl_Cod into ed_Lancamento, so both launch values agree here.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM_NF = " & CDbl(lab_NrItem_Venda.Text))

                End If

                ' The key and audit fields are written on inserts and updates alike. On an edit
                ' this rewrites the same key with the same values.
                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM_NF").Value = lab_NrItem_Venda.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Blank text fields are stored as NULL rather than as empty strings, and Localizar
                ' skips NULLs when filling the screen.
                If Trim$(txt_NrDeclaracao.Text) <> "" Then

                    .Fields("NR_DRAW").Value = txt_NrDeclaracao.Text

                Else

                    .Fields("NR_DRAW").Value = DBNull.Value

                End If

                If Trim$(txt_NrRegistro_Exportacao.Text) <> "" Then

                    .Fields("NR_NRE").Value = txt_NrRegistro_Exportacao.Text

                Else

                    .Fields("NR_NRE").Value = DBNull.Value

                End If

                If Trim$(txt_NrChaveNFeRecebida.Text) <> "" Then

                    .Fields("NR_CHNFE").Value = txt_NrChaveNFeRecebida.Text

                Else

                    .Fields("NR_CHNFE").Value = DBNull.Value

                End If

                ' The text is parsed as a number and turned back into text under the current
                ' culture, then any comma becomes a period. Under a comma-decimal culture
                ' "1.234,5000" becomes 1234.5, then "1234,5", then "1234.5".
                .Fields("NR_QUANTIDADE_EXPORTACAO").Value = Replace(CDbl(txt_VlFrete_NF.Text), ",", ".")

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert lbl_ID is taken from Busca_Identity, so it becomes numeric and later
            ' saves take the update path. Both branches then reload the row by its item number.
            If Not IsNumeric(lbl_ID.Text) Then

                lbl_ID.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO")

                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()

            Else

                Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()

            End If

            ' When the shared X_Novo_Registro_Item setting is on, the new-record key is sent again
            ' so a fresh entry starts right after each save.
            If X_Novo_Registro_Item = True Then

                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Drops a pending AddNew or field change only when the recordset is open and
            ' positioned on a record, so the next save does not carry the failed values.
            If TbComissaoItens.State = 1 AndAlso Not TbComissaoItens.BOF AndAlso Not TbComissaoItens.EOF Then TbComissaoItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Loads the export row for the current invoice item whose CD_ITEM equals Codigo_Pesquisado. A
    ''' value of 0 means nothing to look up and returns at once.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Dim Pesquisa_Codigo As String

            ' Type_Cast runs before the lookup, and the fields below are filled only for non-null
            ' values. A NULL column therefore leaves its control as Type_Cast left it.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbComissaoItens

                If .State = 1 Then .Close()

                ' The launch code comes from the parent invoice form's label, while the invoice
                ' item number comes from this form's zero-padded label. For example, CD_ITEM_NF =
                ' 0000003 compares as the number 3.
                Pesquisa_Codigo = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO WHERE (CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & ") AND " & "(CD_ITEM_NF = " & lab_NrItem_Venda.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Pesquisa_Codigo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Resetting the shared search code keeps a stale value from triggering another
                ' lookup, such as the one in the Shown handler.
                Codigo_Pesquisado = 0
                Pesquisa_Codigo = String.Empty

                ' With a client cursor the record count is known. No match leaves the cleared
                ' screen in browse mode.
                If .RecordCount <= 0 Then

                    Controla_Botoes(4)

                    Loading_Fim(False)
                    Exit Sub

                End If

                If IsNumeric(.Fields("CD_ID").Value) Then

                    lbl_ID.Text = .Fields("CD_ID").Value

                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then

                    ed_Item.Text = .Fields("CD_ITEM").Value

                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then

                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then

                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                End If

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then

                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then

                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                End If

                If Not IsDBNull(.Fields("NR_DRAW").Value) Then

                    txt_NrDeclaracao.Text = .Fields("NR_DRAW").Value

                End If

                If Not IsDBNull(.Fields("NR_NRE").Value) Then

                    txt_NrRegistro_Exportacao.Text = .Fields("NR_NRE").Value

                End If

                If Not IsDBNull(.Fields("NR_CHNFE").Value) Then

                    txt_NrChaveNFeRecebida.Text = .Fields("NR_CHNFE").Value

                End If

                ' Unlike the other columns, the quantity is assigned without a NULL check.
                txt_VlFrete_NF.Text = .Fields("NR_QUANTIDADE_EXPORTACAO").Value

            End With

            ' Refreshes the header and grid after the fields are filled. It may then replace the
            ' NF-e key just read from the row with the one on the invoice's export information
            ' record.
            Carrega_Dados_Cabecalho()

            Loading_Fim(False)
            Controla_Botoes(4)
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Comando 0 is the user's new-record action. It respects btn_Novo and, while a record is being
    ''' entered or edited (btn_Editar disabled), offers to save first. Comando 2 is used after a
    ''' delete and closes the recordset instead.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                If Not btn_Editar.Enabled Then

                    ' MsgBox returns 6 for Yes. Gravar's own validation can still stop the save,
                    ' and the form is cleared below either way.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = 6 Then Gravar(0)

                End If

            End If

            If Comando = 2 Then

                If TbComissaoItens.State = 1 Then TbComissaoItens.Close()

            End If

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Copies the invoice and item details shown in the header from the two parent forms. It needs
    ''' both forms loaded and a valid date in the parent's emission field, because the CDate
    ''' conversion throws otherwise.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
            lab_Cliente.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            ed_DtEmissao.Text = Format(CDate(frm_Notas_Faturamento.txt_DtEmissao.Text), "dd/MM/yyyy")
            ed_Usuario.Text = frm_Notas_Faturamento_Itens.lbl_Usuario.Text
            lab_Produto.Text = frm_Notas_Faturamento_Itens.txt_Produto.Text & " - " & frm_Notas_Faturamento_Itens.lbl_Produto.Text
            ' The item number is zero-padded to seven digits, for example 3 becomes "0000003".
            ' Every SQL filter in this form then concatenates that padded text.
            lab_NrItem_Venda.Text = Format(CDbl(frm_Notas_Faturamento_Itens.ed_Item.Text), "0000000")

            ' Reads the export information record for this launch code through the BancoContexto
            ' from Load, taking the first match if there is more than one.
            Dim notaVenda = _context.BuscarTodosRegistros(Of NotasVendaInformacoesExportacao)(Function(x) x.CodigoLancamento = CDbl(ed_Lancamento.Text)).FirstOrDefault()

            ' Only a non-blank key from that record overwrites the field. With no record, or a
            ' blank key, the current text stays.
            txt_NrChaveNFeRecebida.Text = If(Not IsNothing(notaVenda) AndAlso Not String.IsNullOrWhiteSpace(notaVenda.NumeroChaveNfe), notaVenda.NumeroChaveNfe, txt_NrChaveNFeRecebida.Text)

            Carrega_Grid_Itens()

            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Normalises the quantity text. Non-numeric text becomes 0, and the value is shown with
    ''' grouping and four decimals, for example 12.5 becomes 12.5000 under the current culture's
    ''' separators.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlFrete_NF.Text) Then txt_VlFrete_NF.Text = CStr(0)
            txt_VlFrete_NF.Text = Format(CDbl(txt_VlFrete_NF.Text), "#,####0.0000")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Rebinds the grid to every export row of the current invoice item, ordered by CD_ITEM, and
    ''' reselects the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Ds_Sql As String
            Dim ds As New DataSet
            Dim bsSource As New BindingSource

            Ds_Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM_NF = " & lab_NrItem_Venda.Text & ") ORDER BY CD_ITEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(Ds_Sql, ds, "SEL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", 0)

            bsSource.DataSource = ds
            bsSource.DataMember = ds.Tables("SEL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO").TableName

            dgv_Detalhamento.DataSource = bsSource

            If dgv_Detalhamento.RowCount = 0 Then

                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' Row 0 is deselected first so only the remembered row stays selected. Linha_Atual
                ' of 0 leaves the grid's default selection as it is.
                If Linha_Atual > 0 Then

                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True

                End If

            End If

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Renumbers the CD_ITEM values of the current invoice item to run 1, 2, 3 with no gaps, so
    ''' later numbering and lookups by item number line up with grid order.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Ds_Sql As String = String.Empty
            Dim Rs_Aux As ADODB.Recordset = New ADODB.RecordsetClass
            Dim i As Integer

            With Rs_Aux

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor reads all rows up front, so each row keeps its old CD_ITEM
                ' while the UPDATEs below change the table.
                .CursorLocation = CursorLocationEnum.adUseClient

                Ds_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM_NF = " & lab_NrItem_Venda.Text & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rs_Aux, Ds_Sql)
                Ds_Sql = String.Empty

                If .RecordCount > 0 Then

                    i = 1
                    .MoveFirst()

                    Do While Not .EOF

                        ' Rows are renumbered from 1 in ascending CD_ITEM order. For
                        ' example, if item 2 of 1,2,3,4 was deleted and the rest arrive as 1,3,4,
                        ' they become 1,2,3. In that ascending order a new number is never above
                        ' the old one, so no update hits a row that is still waiting to be
                        ' renumbered.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO SET CD_ITEM = " & i & " WHERE (CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM_NF = " & lab_NrItem_Venda.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        i = i + 1
                        .MoveNext()

                    Loop
                End If

                .Close()

            End With

            Rs_Aux = Nothing

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Columns 0 to 3 are reached before any data source is bound in Shown, so they are the grid's
    ''' designer columns. Turning off auto-generation keeps binding from adding the view's other
    ''' columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            Dim SalesDataGridView = dgv_Detalhamento

            SalesDataGridView.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            SalesDataGridView.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            SalesDataGridView.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            SalesDataGridView.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Closes each open recordset and releases it before Libera_Form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Exportacao_Draw_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            If TbComissaoItens.State = 1 Then TbComissaoItens.Close()

            TbComissaoItens = Nothing

            If TbComissao_Total.State = 1 Then TbComissao_Total.Close()

            TbComissao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Dispatches the configured shortcut keys, each only without Shift. The toolbar buttons send
    ''' these same keys, so every action enters here. e.Handled stays False, so each key also passes
    ''' on for normal handling.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Exportacao_Draw_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False

                If txt_NrDeclaracao.Enabled = True Then

                    txt_NrDeclaracao.Focus()

                End If

                Novo(0)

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

                If txt_NrDeclaracao.Enabled = True Then

                    txt_NrDeclaracao.Focus()

                End If

                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", "SEL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False
                Close()

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Exportacao_Draw_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' When another search opened this form for a given item (frm_Nome set to CHAMOU_CADASTRO and a
    ''' code above zero), only that item is loaded, and the header alignment, quantity prefill and
    ''' maximising are skipped.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Exportacao_Draw_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then

                Localizar()
                Exit Sub

            End If

            Alinha_Header()

            Carrega_Dados_Cabecalho()

            ' A new entry starts with the quantity of the item being edited on the parent form.
            txt_VlFrete_NF.Text = frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Permissions are loaded before Novo(0) because Controla_Botoes reads TbPermissoes. The
    ''' service and context are created before any save or header load uses them.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Exportacao_Draw_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbComissaoItens

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            With TbComissao_Total

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' _notaVendaServico supplies the item's CFOP for the check in Gravar. _context is read
            ' by Carrega_Dados_Cabecalho.
            _notaVendaServico = New NotaVendaServico(RepositorioBaseEmpresarial.ObterInstancia)
            _context = IoC.Kernel.Get(Of BancoContexto)()

            Novo(0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Only users with the change right are prompted. A disabled btn_Editar means a record is being
    ''' entered or edited, so the user may save, discard or stay.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Exportacao_Draw_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try

            If TbPermissoes!X_Alterar = True Then

                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        ' MsgBox returns 2 for Cancel, 6 for Yes and 7 for No.
                        Case 2

                            e.Cancel = True
                            Exit Sub

                        Case 6

                            Gravar(0)

                        Case 7
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, a No answer disposes the form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select

                End If

                ' Closing is blocked while any ErrorProvider message remains, for example after
                ' Gravar stopped on a missing declaration number.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Each toolbar click sends the key configured for its action, so the KeyDown handler does the
    ''' work and its guards apply.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Opens the change log search only for a saved record. frm_Nome tells that search which form
    ''' is asking.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) Then

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub
    Private Sub txt_NrChaveNFeRecebida_GotFocus(sender As Object, e As EventArgs) Handles txt_NrChaveNFeRecebida.GotFocus

        ComFocus(Me, txt_NrChaveNFeRecebida, "Número da Declaração.", 0)

    End Sub
    Private Sub txt_NrChaveNFeRecebida_LostFocus(sender As Object, e As EventArgs) Handles txt_NrChaveNFeRecebida.LostFocus

        SemFocus(Me, txt_NrChaveNFeRecebida, 1)

    End Sub
    ''' <summary>
    ''' Each typed character is replaced by what Numeros returns for its code.
    ''' </summary>
    Private Sub txt_NrChaveNFeRecebida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrChaveNFeRecebida.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrDeclaracao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDeclaracao.GotFocus

        ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)

    End Sub
    Private Sub txt_NrDeclaracao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDeclaracao.LostFocus

        SemFocus(Me, txt_NrDeclaracao, 1)

    End Sub
    Private Sub txt_NrDeclaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_NrRegistro_Exportacao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRegistro_Exportacao.GotFocus

        ComFocus(Me, txt_NrRegistro_Exportacao, "Número Registro de Exportação.", 0)

    End Sub
    Private Sub txt_NrRegistro_Exportacao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRegistro_Exportacao.LostFocus

        SemFocus(Me, txt_NrRegistro_Exportacao, 1)

    End Sub
    Private Sub txt_NrRegistro_Exportacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrRegistro_Exportacao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_VlFrete_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.GotFocus

        ComFocus(Me, txt_VlFrete_NF, "Valor do Frete.", 0)

    End Sub
    Private Sub txt_VlFrete_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFrete_NF.KeyPress

        ' NumerosD also receives the field's current text along with the typed character code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_VlFrete_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFrete_NF.LostFocus

        SemFocus(Me, txt_VlFrete_NF, 1)
        ' Reformats the quantity as soon as the field loses focus, so the screen always shows the
        ' four-decimal form.
        Formata_Campos()

    End Sub
    ''' <summary>
    ''' Loads the double-clicked row by its CD_ITEM cell and remembers its index so the grid
    ''' reselects it after reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
