' Manages the import declarations attached to one item of a note. Carrega_Dados_Cabecalho copies
' the note and item keys from the parent forms into ed_Nota and ed_Item_NF. Every later query is
' built from those two fields, so that copy has to come first. The shared ADO recordset
' TbImportacao is positioned on one row by Localizar and then written back by Gravar.
' Codigo_Pesquisado carries the CD_ITEM to look up into Localizar, and Linha_Atual carries the
' grid row to reselect. A numeric lbl_ID marks a record that already exists in the database.
Imports System.Reflection
Imports System.Text
Imports ADODB

Partial Public Class frm_Outras_Notas_Itens_Declaracao_Importacao
    Inherits System.Windows.Forms.Form

#Region "Procedures"

    ''' <summary>
    ''' If lbl_ID holds an ID, the record exists, so edits are discarded by reloading it through
    ''' Localizar. Otherwise the form was showing an unsaved new entry, so its fields are cleared by
    ''' Type_Cast and the buttons return to state 1.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_ID.Text) = True Then
                ' Localizar reads Codigo_Pesquisado as the CD_ITEM to find and sets it back to
                ' zero, so it has to be assigned right before each call.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For a saved record, deletes it after confirmation. For an unsaved entry, it only asks
    ''' whether to cancel. Both paths end in Novo(2), which closes TbImportacao and clears the form.
    ''' </summary>
    Private Sub Excluir()

        Try
            ' Returns without doing anything while the delete button is disabled, so the button
            ' state governs every caller.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão da Declaração Número: " & txt_NrDocumentoDI.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Call Loading_Inicia(False)
                ' The row is identified by the composite key of note, note item and declaration
                ' item, all read from this form's fields.
                Call Deleta_Dados("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", "(CD_NOTA = " & ed_Nota.Text & ")" & " AND " & "(CD_ITEM_NF = " & ed_Item_NF.Text & ")" & " AND " & "(CD_ITEM = " & ed_Item.Text & ")")
                ' Linha_Atual is the grid row that Carrega_Grid_Itens reselects. After deleting
                ' the row at index 3, the row at index 2 is selected once the grid reloads.
                Linha_Atual -= 1
                ' Renumbers the remaining declarations so that CD_ITEM stays consecutive from 1,
                ' then reloads the grid.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Call Novo(2)
            If txt_NrDocumentoDI.Enabled = True Then txt_NrDocumentoDI.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Flags every missing required field on the shared ErrorProvider and then aborts if any
    ''' control is still flagged. Otherwise it writes all form fields into TbImportacao, reloads the
    ''' saved row and refreshes the grid.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            SendKeys.Send("{TAB}")
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Each check only marks its control and does not return. Verifica_ErrorProvider then
            ' looks for any marked control, so all the missing fields are reported together.
            If Trim(txt_NrDocumentoDI.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumentoDI, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_DtRegistroDI.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRegistroDI, "CNPJ do Importador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The adquirente is required only when the note item's movement makes
            ' ValidarObrigatoriedadeAdquirente return True. AndAlso skips the text test otherwise.
            If ValidarObrigatoriedadeAdquirente() AndAlso Trim(txt_Adquirente_Encomendante.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Adquirente_Encomendante, "Adquirente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbImportacao
                ' State 0 means the recordset is closed, which happens when no record was loaded.
                ' It is opened with a CD_NOTA = 0 filter so that it has the table's columns and an
                ' updatable cursor for AddNew.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO WHERE (CD_NOTA = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty
                End If
                ' A non-numeric lbl_ID means a new row. Only then are AddNew and the creating user
                ' set. Otherwise the current row, positioned by Localizar, is overwritten, and
                ' CD_USUARIOAT records the editor each time.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_NOTA").Value = frm_Outras_Notas_Itens.ed_Nota.Text
                .Fields("CD_ITEM_NF").Value = ed_Item_NF.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_DOCUMENTO_DI").Value = txt_NrDocumentoDI.Text
                .Fields("DT_REGISTRO_DI").Value = txt_DtRegistroDI.Text
                .Fields("DS_LOCAL_DESEMBARACO").Value = txt_Local_Desembaraco.Text
                .Fields("DS_UF_DESEMBARACO").Value = txt_UF_Desembaraco.Text
                ' This is written only when the text is a valid date. Otherwise NULL is stored,
                ' like the other optional fields.
                If IsDate(txt_DtDesembaraco.Text) Then .Fields("DT_DESEMBARACO").Value = txt_DtDesembaraco.Text Else .Fields("DT_DESEMBARACO").Value = DBNull.Value
                .Fields("CD_EXPORTADOR").Value = txt_CodExportador.Text
                ' The combo boxes store their SelectedIndex and Localizar restores them by index,
                ' so the order of the list items is what persists.
                .Fields("NR_VIA_TRANSPORTE_INTERNACIONAL").Value = cmb_Via_Transporte_Internacional.SelectedIndex
                ' The text goes through Double and back to a string, and any comma becomes a
                ' point. With a comma-decimal culture, "12,50" becomes 12.5, then "12,5", then
                ' "12.5". Empty or non-numeric text makes CDbl throw, and the save goes to the
                ' Catch block.
                .Fields("VL_ADICIONAL_FRETE_RENOVACAO_MARINHA").Value = Replace(CStr(CDbl(txt_Vl_AFRMM.Text)), ",", ".")
                .Fields("NR_FORMA_IMPORTACAO").Value = cmb_Forma_Importacao.SelectedIndex
                If Trim(txt_NrDeclaracao.Text) <> "" Then
                    .Fields("NR_DRAW").Value = txt_NrDeclaracao.Text
                Else
                    .Fields("NR_DRAW").Value = System.DBNull.Value
                End If
                If Trim(txt_Adquirente_Encomendante.Text) <> "" Then
                    .Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value = txt_Adquirente_Encomendante.Text
                Else
                    .Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value = System.DBNull.Value
                End If
                ' The update timestamp comes from the database server's clock through
                ' Busca_DataHora_Servidor rather than from the local machine.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row first gets its generated ID from Busca_Identity. Both branches then reload
            ' the row through Localizar, which closes and reopens TbImportacao and fills the
            ' view-only fields such as logins and dates.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If
            Call Carrega_Grid_Itens()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            MsgBox(Err.Number)
            ' State 1 means the recordset is open. CancelUpdate discards the pending AddNew or
            ' edits so the recordset is not left in edit mode for the next save.
            If TbImportacao.State = 1 Then TbImportacao.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the CME linked to the note item has NR_MOVIMENTACAO 9. The CASE expression
    ''' yields 1 or 0, which retornarValorConsulta returns as a Boolean.
    ''' </summary>
    Private Function ValidarObrigatoriedadeAdquirente() As Boolean

        Dim sql = New StringBuilder

        sql.AppendLine("SELECT CASE WHEN NR_MOVIMENTACAO = 9 THEN 1 ELSE 0 END FROM TBL_CME INNER JOIN TBL_NOTAS_EMITIDAS_ITENS ON TBL_NOTAS_EMITIDAS_ITENS.CD_CME = TBL_CME.CD_CME")
        sql.AppendLine($"WHERE TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA = {ed_Nota.Text} AND TBL_NOTAS_EMITIDAS_ITENS.CD_ITEM = {ed_Item_NF.Text}")

        Return retornarValorConsulta(Of Boolean)(sql.ToString, False, False)

    End Function

    ''' <summary>
    ''' Loads one declaration from the view SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO, which
    ''' also provides joined display columns such as DS_LOGIN, DS_ADQUIRENTE_ENCOMENDANTE and
    ''' NR_CPFCNPJ. TbImportacao is left open on that row so Gravar can update it.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' Zero means no search is pending. Because the value is reset to zero after opening, a
            ' repeated call without a new value returns here.
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' The form is cleared first because the null checks below skip empty columns, and
            ' those fields would otherwise keep values from the previous record.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            With TbImportacao
                If .State = 1 Then .Close()
                Dim Sql As String = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO WHERE (CD_NOTA = " & ed_Nota.Text & ")" & " AND " & "(CD_ITEM_NF = " & ed_Item_NF.Text & ")" & " AND " & "(CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' When nothing matches, the form stays cleared and the button state is left
                ' unchanged.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If Not IsDBNull(.Fields("NR_DOCUMENTO_DI").Value) Then txt_NrDocumentoDI.Text = .Fields("NR_DOCUMENTO_DI").Value
                If IsDate(.Fields("DT_REGISTRO_DI").Value) Then txt_DtRegistroDI.Text = .Fields("DT_REGISTRO_DI").Value
                If Not IsDBNull(.Fields("CD_EXPORTADOR").Value) Then txt_CodExportador.Text = .Fields("CD_EXPORTADOR").Value
                If Not IsDBNull(.Fields("DS_LOCAL_DESEMBARACO").Value) Then txt_Local_Desembaraco.Text = .Fields("DS_LOCAL_DESEMBARACO").Value
                If Not IsDBNull(.Fields("DS_UF_DESEMBARACO").Value) Then txt_UF_Desembaraco.Text = .Fields("DS_UF_DESEMBARACO").Value
                If IsDate(.Fields("DT_DESEMBARACO").Value) Then txt_DtDesembaraco.Text = .Fields("DT_DESEMBARACO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                ' These three columns are assigned without a DBNull check. A null in any of them
                ' throws and ends in the Catch block.
                cmb_Via_Transporte_Internacional.SelectedIndex = .Fields("NR_VIA_TRANSPORTE_INTERNACIONAL").Value
                txt_Vl_AFRMM.Text = .Fields("VL_ADICIONAL_FRETE_RENOVACAO_MARINHA").Value
                cmb_Forma_Importacao.SelectedIndex = .Fields("NR_FORMA_IMPORTACAO").Value
                If Not IsDBNull(.Fields("NR_DRAW").Value) Then txt_NrDeclaracao.Text = .Fields("NR_DRAW").Value
                If Not IsDBNull(.Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value) Then
                    txt_Adquirente_Encomendante.Text = .Fields("CD_ADQUIRENTE_ENCOMENDANTE").Value
                    lbl_Adquirente_Encomendante.Text = .Fields("DS_ADQUIRENTE_ENCOMENDANTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
            End With
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()
            If Not IsDBNull(TbImportacao.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbImportacao.Fields("DS_LOGIN").Value
            If Not IsDBNull(TbImportacao.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbImportacao.Fields("DS_LOGINAT").Value
            Call Formata_Campos()
            Call Controla_Botoes(4)
            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it respects the New button and, while editing (Edit disabled),
    ''' offers to save first. Comando 2 also closes TbImportacao. Every value then clears the form
    ''' and sets the buttons to state 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            ' Closing the recordset makes the next Gravar reopen it instead of reusing the row
            ' from the last lookup.
            If Comando = 2 Then If TbImportacao.State = 1 Then TbImportacao.Close()
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the note header and item values from frm_Outras_Notas and frm_Outras_Notas_Itens,
    ''' which must already be filled. ed_Nota and ed_Item_NF become the keys for the queries on this
    ''' form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            ed_Produto.Text = frm_Outras_Notas_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_Outras_Notas_Itens.lbl_Produto.Text
            ed_Item_NF.Text = frm_Outras_Notas_Itens.ed_Item.Text
            ed_NrQuantidade.Text = frm_Outras_Notas_Itens.txt_NrQuantidade.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every declaration of the current note item ordered by CD_ID. Each call binds a new
    ''' DataSet and BindingSource to the grid, replacing the previous data.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim Ds As New DataSet
            Dim Bs As New BindingSource
            Dim Sql As String = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO WHERE (CD_NOTA = " & frm_Outras_Notas_Itens.ed_Nota.Text & ")" & " AND " & "(CD_ITEM_NF = " & ed_Item_NF.Text & ") ORDER BY CD_ID"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, Ds, "SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", 0)
            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO").TableName
            dgv_Detalhamento.DataSource = Bs
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Reselects the row at Linha_Atual, and at zero the default selection is kept. An
                ' index at or beyond the row count throws into the Catch block.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim(False)
            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM for the note item consecutively from 1, in the existing CD_ITEM order, so
    ''' that gaps close. For example, items 1, 2 and 4 become 1, 2 and 3. Each row is updated by its
    ''' CD_ID with its own UPDATE statement.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim _Tabela As New ADODB.Recordset
            Dim _String As String
            With _Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                _String = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO WHERE (CD_NOTA = " & ed_Nota.Text & ")" & " AND " & "(CD_ITEM_NF = " & ed_Item_NF.Text & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Tabela, _String)
                _String = String.Empty
                If .RecordCount > 0 Then
                    Dim Linha As Integer = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO SET CD_ITEM = " & Linha & " WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                        Linha += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            _Tabela = Nothing
            Call Carrega_Grid_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
