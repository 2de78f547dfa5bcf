' Records tax-reform events, with their items, against an entry note or a sale note. Localizar
' fills the access key and the item grid. It uses a saved event matching the note, the kind of
' note and the chosen event code, or else the note's own items. Gravar writes the header through
' an ADO recordset, rewrites every item with parameterized inserts, then calls GravarMD5.
' Codigo_Evento supplies the event number to both methods. Controla_Botoes sets the toolbar from
' the mode and from the permission flags in TbPermissoes.
Imports System.Reflection

Partial Public Class frm_Eventos_Reforma_Tributaria

    ' The tax-reform events are kept in TBL_EVENTOS_REFORMA_TRIBUTARIA (one per note, kind of note and
    ' event) with their items in TBL_EVENTOS_REFORMA_TRIBUTARIA_ITENS, the grid's columns by name.
    Private Shared ReadOnly Colunas_Itens As String() = {"NR_ITEM", "NR_ITEM_NFE", "CD_MATERIAL", "DS_MATERIAL", "DS_UNIDADE", "CD_CME", "DS_CME",
        "NR_QUANTIDADE", "VL_UNITARIO", "VL_TOTAL", "VL_CBS", "VL_IBS_ESTADUAL", "VL_IBS_MUNICIPAL", "VL_IMPOSTO_SELETIVO",
        "CD_CREDITO_PRESUMIDO", "VL_BASE_CREDITO_PRESUMIDO_IBS", "VL_CREDITO_PRESUMIDO_IBS", "VL_BASE_CREDITO_PRESUMIDO_CBS",
        "VL_CREDITO_PRESUMIDO_CBS", "VL_CREDITO_IBS", "VL_CREDITO_CBS"}

    ''' <summary>The event's code: the number before " - " in cmbEvento ("112110 - ..." gives 112110), 0 with none chosen.</summary>
    Private Function Codigo_Evento() As Long
        ' Index 0 counts as no choice, just like -1.
        If cmbEvento.SelectedIndex <= 0 Then Return 0
        ' Val reads only the leading digits. "112110" alone still gives 112110, while text
        ' starting with letters gives 0.
        Return CLng(Val(Split(cmbEvento.Text, " - ")(0)))
    End Function

    ''' <summary>1 Novo: editing, 3 Editar: editing the loaded event, 4 a loaded event: view only; permissions of the user apply.</summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            ' Each flag is False unless the permissions recordset is open (State 1) and positioned
            ' on a row, so without permissions only Cancelar can be enabled.
            Dim Incluir As Boolean = TbPermissoes.State = 1 AndAlso Not TbPermissoes.EOF AndAlso CBool(TbPermissoes.Fields("X_INCLUIR").Value)
            Dim Alterar As Boolean = TbPermissoes.State = 1 AndAlso Not TbPermissoes.EOF AndAlso CBool(TbPermissoes.Fields("X_ALTERAR").Value)
            Dim Excluir As Boolean = TbPermissoes.State = 1 AndAlso Not TbPermissoes.EOF AndAlso CBool(TbPermissoes.Fields("X_EXCLUIR").Value)
            Select Case Comando
                Case 1, 3
                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    ' Saving a new event needs X_INCLUIR and saving an edit needs X_ALTERAR.
                    ' Deleting is offered only while editing a loaded event.
                    btn_Salvar.Enabled = If(Comando = 1, Incluir, Alterar)
                    btn_Excluir.Enabled = Comando = 3 AndAlso Excluir
                    btn_Cancelar.Enabled = True
                ' Any other command, such as 4, is view mode.
                Case Else
                    btn_Novo.Enabled = Incluir
                    btn_Editar.Enabled = Alterar
                    btn_Salvar.Enabled = False
                    btn_Excluir.Enabled = False
                    btn_Cancelar.Enabled = False
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the note of txtLancamento (1 entry: TBL_COMPRAS_NOTAFISCAL_ENTRADA, 2 sale:
    ''' TBL_NOTAS_FATURAMENTO): its access key, and its items into the grid; when the chosen event was
    ''' already saved for the note, the saved event and its items instead.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A tipoLancamento of 0 means no kind of note is chosen, and the method returns
            ' without a message.
            If Not IsNumeric(txtLancamento.Text) OrElse tipoLancamento = 0 Then Exit Sub
            Dim Lancamento As Long = CLng(txtLancamento.Text)

            frm_Principal.st_Status.Text = "Aguarde... Localizando Nota."
            Application.DoEvents()

            Dim Entrada As Boolean = tipoLancamento = 1
            ' Convert.ToString gives "" when the note has no key or is not found.
            txtChaveNFE.Text = Convert.ToString(Busca_Valor_Parametros(If(Entrada, "SELECT NR_CHAVE_NFE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = ?",
                                                                                "SELECT NR_CHAVE_NFE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?"), Lancamento))

            ' The saved event is keyed by note, kind of note and event number. With no event
            ' chosen, Codigo_Evento passes 0.
            Dim Evento As DataTable = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA WHERE CD_LANCAMENTO = ? AND NR_TIPO_LANCAMENTO = ? AND NR_EVENTO = ?",
                                                                         Lancamento, CLng(tipoLancamento), Codigo_Evento()))
            If Evento.Rows.Count > 0 Then
                ' Only the first matching row is used.
                txtCodigo.Text = Convert.ToString(Evento.Rows(0)("CD_EVENTO"))
                txtStatus.Text = Convert.ToString(Evento.Rows(0)("CD_STATUS"))
                txtProtocolo.Text = Convert.ToString(Evento.Rows(0)("NR_PROTOCOLO"))
                dgvItens.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA_ITENS WHERE CD_EVENTO = ? ORDER BY NR_ITEM",
                                                                         CLng(Evento.Rows(0)("CD_EVENTO"))))
                Controla_Botoes(4)
            Else
                ' Clearing the code makes Gravar insert a new event instead of updating one.
                txtCodigo.Text = ""
                ' NR_ITEM and NR_ITEM_NFE both start as the note's CD_ITEM. The _NOTA copies keep
                ' the note's original values beside the editable ones, but they are not in
                ' Colunas_Itens, so Gravar never writes them.
                Dim Sql As String = "SELECT CD_ITEM AS NR_ITEM, CD_ITEM AS NR_ITEM_NFE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_CME, DS_CME, " &
                                    "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, " &
                                    "NR_QUANTIDADE AS NR_QUANTIDADE_NOTA, VL_UNITARIO AS VL_UNITARIO_NOTA, VL_TOTAL AS VL_TOTAL_NOTA, VL_CBS AS VL_CBS_NOTA, " &
                                    "VL_IBS_ESTADUAL AS VL_IBS_ESTADUAL_NOTA, VL_IBS_MUNICIPAL AS VL_IBS_MUNICIPAL_NOTA, VL_IMPOSTO_SELETIVO AS VL_IMPOSTO_SELETIVO_NOTA " &
                                    If(Entrada, "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = ?", "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = ?") &
                                    " ORDER BY CD_ITEM"
                dgvItens.DataSource = Tabela_Recordset(Executar_Consulta(Sql, Lancamento))
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the event of the note (new, or over the one in txtCodigo) with its header fields and the
    ''' grid's items, then shows it. The kind of note, the note and the event are required.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' All three keys are needed, because they identify the event that Localizar later
            ' finds.
            If tipoLancamento = 0 OrElse Not IsNumeric(txtLancamento.Text) OrElse Codigo_Evento() = 0 Then
                MsgBox("Informe o Tipo de Lançamento, o Lançamento e o Evento!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Evento."
            Application.DoEvents()

            ' An empty or non-numeric txtCodigo means a new event.
            Dim Novo As Boolean = Not IsNumeric(txtCodigo.Text)
            With tabelaEvento
                If .State = 1 Then .Close()
                ' A dynamic cursor with optimistic locking gives an updatable recordset for AddNew
                ' or for editing the loaded row.
                .Open(If(Novo, "SELECT * FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA WHERE CD_EVENTO = 0",
                                "SELECT * FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA WHERE CD_EVENTO = " & CLng(txtCodigo.Text)),
                      , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Novo Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = CLng(Codigo_Usuario)
                    .Fields("DT_CADASTRO").Value = Now
                ' If the loaded event no longer exists, nothing is written and its items are left
                ' as they are.
                ElseIf .EOF Then
                    .Close()
                    Exit Sub
                End If
                .Fields("CD_EMPRESA").Value = CLng(Codigo_Empresa)
                .Fields("CD_FILIAL").Value = CLng(Codigo_Filial)
                .Fields("NR_TIPO_LANCAMENTO").Value = tipoLancamento
                .Fields("CD_LANCAMENTO").Value = CLng(txtLancamento.Text)
                .Fields("NR_CHAVE_NFE").Value = Valor_Campo(txtChaveNFE.Text)
                .Fields("NR_EVENTO").Value = Codigo_Evento()
                ' Uses the same leading-number rule as Codigo_Evento, so a blank author gives 0.
                .Fields("NR_AUTOR_EVENTO").Value = CLng(Val(Split(cmbAutorEvento.Text, " - ")(0)))
                ' A new event without a status starts at 1.
                .Fields("CD_STATUS").Value = If(IsNumeric(txtStatus.Text), CObj(CLng(txtStatus.Text)), 1)
                ' Only the second entry (index 1) writes 1, and any other index, including -1,
                ' writes 0.
                .Fields("X_INDICADOR_QUITACAO").Value = If(cmbIndicadorQuitacao.SelectedIndex = 1, 1, 0)
                .Fields("X_INDICADOR_ACEITACAO").Value = If(cmbIndicadorAceitacao.SelectedIndex = 1, 1, 0)
                .Fields("DT_PREVISAO_ENTREGA").Value = If(IsDate(txtDataPrevisaoEntrega.Text), CObj(CDate(txtDataPrevisaoEntrega.Text)), DBNull.Value)
                .Fields("CD_EVENTO_CANCELAMENTO").Value = If(IsNumeric(txtCodigoCancelamento.Text), CObj(CLng(txtCodigoCancelamento.Text)), DBNull.Value)
                .Fields("CD_USUARIOAT").Value = CLng(Codigo_Usuario)
                .Fields("DT_ATUALIZACAO").Value = Now
                .Update()
                ' CD_EVENTO is read back after Update so txtCodigo holds the saved code, which the
                ' item rows below use as their key.
                txtCodigo.Text = Convert.ToString(.Fields("CD_EVENTO").Value)
                .Close()
            End With

            Dim Codigo As Long = CLng(txtCodigo.Text)
            ' Items are replaced wholesale: every saved row is deleted and the grid is reinserted,
            ' so rows removed from the grid disappear.
            Executar_Consulta("DELETE FROM DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA_ITENS WHERE CD_EVENTO = ?", Codigo)
            For Each Linha As DataGridViewRow In dgvItens.Rows
                ' Skips the grid's blank placeholder row for new entries.
                If Linha.IsNewRow Then Continue For
                ' Only Colunas_Itens names bound to a grid column are written, in Colunas_Itens
                ' order.
                Dim Colunas = Colunas_Itens.Where(Function(c) dgvItens.Columns.Cast(Of DataGridViewColumn)().Any(Function(g) g.DataPropertyName = c)).ToList()
                Dim Valores As New List(Of Object) From {Codigo}
                For Each Coluna In Colunas
                    Dim Celula = dgvItens.Columns.Cast(Of DataGridViewColumn)().First(Function(g) g.DataPropertyName = Coluna)
                    Dim Valor As Object = Linha.Cells(Celula.Index).Value
                    ' Empty cells become NULL and DS_ columns are stored as text. Every other
                    ' column goes through CDbl, so non-numeric text throws and ends the loop with
                    ' earlier rows already inserted.
                    Valores.Add(If(Valor Is Nothing OrElse IsDBNull(Valor) OrElse Convert.ToString(Valor) = "", CObj(DBNull.Value),
                                   If(Coluna.StartsWith("DS_"), CObj(Convert.ToString(Valor)), CObj(CDbl(Valor)))))
                Next
                ' Needs one placeholder per value, meaning the columns plus CD_EVENTO. When all 21
                ' columns are bound, that is 22.
                Executar_Consulta("INSERT INTO DBO.TBL_EVENTOS_REFORMA_TRIBUTARIA_ITENS (CD_EVENTO, " & String.Join(", ", Colunas) & ") VALUES (" & Marcadores(Colunas.Count + 1) & ")",
                                  Valores.ToArray())
            Next

            ' Called with the saved event's filter only after both the header and the items are
            ' written.
            GravarMD5("CD_EVENTO = " & Codigo, "TBL_EVENTOS_REFORMA_TRIBUTARIA")
            ' After saving, the screen returns to view mode for the saved event.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
