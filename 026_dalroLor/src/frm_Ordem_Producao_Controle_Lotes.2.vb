' Form code for a production-order lot control screen. It handles keyboard shortcuts, loads
' settings on Load and runs the search only once the form is shown. It lets the user pick or
' create lots from the dgv_Pesquisa grid, filling DS_LOTE through BuscarLote. Selecting a row or
' clicking its content while the "Produtos Consumir" tab is active reloads the technical sheet;
' that sheet's "..." cell opens frm_Insercao_Lotes and reloads again when that form raises its
' completion event. AtualizarLoteItensOrdemProducao rewrites the order's consumption rows inside
' one transaction, splitting each one into per-lot rows taken from the current user's temporary
' lot selection.
Imports ADODB
Imports System.Text
Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variaveis"
#End Region
#Region "Form"
    Private Sub frm_Ordem_Producao_Controle_Lotes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Closes only when the key matches Cd_Sair and Shift is not held, so Shift plus that key
        ' falls through to the empty Else and leaves the form open.
        If e.KeyCode = Cd_Sair AndAlso e.Shift = False Then
            e.Handled = False
            Me.Close()
        Else
        End If
    End Sub

    Private Sub frm_Ordem_Producao_Controle_Lotes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Asc of the typed character chooses the action: 13 is Enter, passed to Enter_Tab, and 27
        ' is Escape, which closes the form; any other key is left alone.
        Select Case Asc(e.KeyChar)
            Case 13
                Call Enter_Tab(Me, e)
            Case 27
                Me.Close()
            Case Else
        End Select
    End Sub

    Private Sub frm_Ordem_Producao_Controle_Lotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarConfiguracoesFormulario()
    End Sub

    Private Sub frm_Ordem_Producao_Controle_Lotes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The search runs on Shown rather than Load, so it starts after
        ' CarregarConfiguracoesFormulario has run and the form is already on screen.
        Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

#End Region
    Private Sub cmd_Calcular_Click(sender As Object, e As EventArgs) Handles cmd_Calcular.Click
        FinalizarControleLotes()
    End Sub

    Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        ' Rotina que permite inteirar valores de dentro das opçoes do data grid 
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgv_Pesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing Then
            ' A "..." cell opens the lot search. Codigo_Pesquisado is reset to 0 first so a code
            ' left from an earlier search is not taken as a new choice; afterwards only a value
            ' above zero is written to CD_LOTE.
            If dgv_Pesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "..." Then
                Codigo_Pesquisado = 0
                frm_Chamou = "frm_Ordem_Producao_Controle_Lotes"
                Call Centra_Pesquisa_Sem_Maximizar(frm_PesqLotes)

                If Codigo_Pesquisado > 0 Then
                    dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_LOTE").Value = Codigo_Pesquisado

                    ' Setting the cell value in code does not end an edit, so CellEndEdit is
                    ' called directly to refresh DS_LOTE for the chosen code.
                    dgv_Pesquisa_CellEndEdit(sender, e)
                End If
            End If

            ' The same clicked cell is tested again; a "Novo" cell opens the lot registration
            ' form, with frm_Nome set to mark where it was opened from.
            If dgv_Pesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "Novo" Then
                frm_Nome = "CHAMOU_CADASTRO"

                Call Centra_Pesquisa_Sem_Maximizar(frm_Lotes)
            End If
        End If
    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        ' Rotina que manipula conforme o click no evento de conteudo da celula
        If dgv_Pesquisa.RowCount > 0 Then
            Dim _tabSelecionada As String = tab_Principal.SelectedTab.Text

            ' The active tab is matched on its caption text, so renaming the "Produtos Consumir"
            ' tab would stop this reload.
            Select Case _tabSelecionada
                Case "Produtos Consumir"
                    CarregarFichaTecnica()
            End Select
        End If
    End Sub

    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit
        'Rotina que manipula a linha atual apos o fim da edição
        Try
            ' A DBNull in CD_LOTE becomes an empty string, so a row without a lot gets a blank
            ' description instead of a lookup.
            Dim _CodLote As String = IIf(IsDBNull(dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_LOTE").Value), "", dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_LOTE").Value)

            If String.IsNullOrEmpty(_CodLote.Trim) Then
                dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_LOTE").Value = ""
            Else
                dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_LOTE").Value = BuscarLote(_CodLote)
            End If
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name appended, and the row
            ' keeps whatever values it had.
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount > 0 Then
            Dim _tabSelecionada As String = tab_Principal.SelectedTab.Text

            ' Uses the same tab test as CellContentClick, so moving between rows keeps the
            ' technical sheet in step with the selected row.
            Select Case _tabSelecionada
                Case "Produtos Consumir"
                    CarregarFichaTecnica()
            End Select
        End If
    End Sub

    Private Sub dgv_Produtos_Consumir_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos_Consumir.CellClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgv_Produtos_Consumir.Rows(e.RowIndex).Cells(e.ColumnIndex).Value IsNot Nothing AndAlso Trim(dgv_Produtos_Consumir.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString).Length > 0 Then
            If dgv_Produtos_Consumir.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString = "..." Then
                frm_Chamou = Me.Name

                ' Removing the handler before adding it keeps a single subscription of
                ' RecarregarFichaTecnica however often the cell is clicked. The sheet then reloads
                ' once per completion event, not once per earlier click.
                RemoveHandler frm_Insercao_Lotes.InsercaoQuantidadesLoteFinalizada, AddressOf RecarregarFichaTecnica
                AddHandler frm_Insercao_Lotes.InsercaoQuantidadesLoteFinalizada, AddressOf RecarregarFichaTecnica

                Call Centra_Pesquisa_Sem_Maximizar(frm_Insercao_Lotes)
            End If
        End If
    End Sub

#Region "Rotina de Metodos"
    Private Sub Alinha_Header()
        ' With auto-generation off, only the columns defined on the grids appear when data is
        ' bound.
        dgv_Pesquisa.AutoGenerateColumns = False
        dgv_Produtos_Consumir.AutoGenerateColumns = False
    End Sub

    ''' <summary>
    ''' <para>Nome do Metodo: AtualizarLoteItensOrdemProducao</para>
    ''' <para>1- Esse metodo e para atualizar os itens produzidos da ordem com os novos lotes da tela de controle de lotes;</para>
    ''' <para>2- Esse metodo e para atualizar os itens consumidos da ordem conforme a nova quantidade consumida apartir do lote;</para>
    ''' </summary>
    Private Sub AtualizarLoteItensOrdemProducao()
        ' _countItem renumbers CD_ITEM from 1 across every inserted row, so the original item
        ' numbers are not kept. For example, one item split into two lots followed by an item with
        ' one lot become items 1, 2 and 3.
        Dim _countItem = 1
        Dim _sql As String = String.Format("SELECT * FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {0} ORDER BY CD_ITEM", CodigoLancamento)
        Dim _rst As New Recordset

        Try
            Call Transacao_Iniciar(Me)

            ' This runs inside the transaction, so a failure below also undoes these updates.
            Call AtualizarLoteItensProduzidos()

            ' A client-side cursor keeps the fetched consumption rows in memory. That is why they
            ' are read before RemoverItensConsumoOrdemProducao and can still be walked after it
            ' runs.
            With _rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _rst, _sql)
            End With

            ' The existing consumption rows are removed before reinsertion; if the order had none,
            ' the transaction still commits with nothing added.
            Call RemoverItensConsumoOrdemProducao()

            If _rst.RecordCount > 0 Then
                ' One server timestamp is taken for the whole run, so every new row gets the same
                ' DT_ATUALIZACAO.
                Dim _DataEntrada As String = FormatStandardDateTime(Busca_DataHora_Servidor(4))

                Do While _rst.EOF = False
                    ' The temporary selection is matched on the current user and on the original
                    ' item and produced-item codes. Each consumption row is replaced by one row
                    ' per lot the user assigned to it, and a row with no lots there is not
                    ' reinserted.
                    Dim _sqlTmp As String = String.Format("Select * FROM SEL_TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE CD_USUARIO = {0} And CD_ITEM_CONSUMO = {1} AND CD_ITEM_PRODUZIDO = {2}", Codigo_Usuario, _rst.Fields("CD_ITEM").Value, _rst.Fields("CD_ITEM_PRODUZIDO").Value)
                    Dim _rstTmp As New Recordset

                    Try
                        With _rstTmp
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _rstTmp, _sqlTmp)
                        End With

                        If _rstTmp.RecordCount > 0 Then
                            Do While _rstTmp.EOF = False
                                Dim _insert_sql As New StringBuilder
                                ' The unit cost is the old row's total applied cost divided by its
                                ' applied quantity, and the new row's total is that unit cost
                                ' times the lot quantity. For example, 100 over 4 gives 25, and a
                                ' lot of 1.5 gets 37.5.
                                Dim _custo_medio As Decimal = Decimal.Divide(DecimalValue(_rst.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA"), 0D), DecimalValue(_rst.Fields("NR_QUANTIDADE_APONTADA"), 0D))

                                _insert_sql.Append("INSERT INTO TBL_ORDEM_PRODUCAO_CONSUMO (")
                                _insert_sql.Append("           CD_ALMOXARIFADO, CD_ENTRADA, CD_ITEM, ")
                                _insert_sql.Append("           CD_ITEM_PRODUZIDO, CD_ITEM_SUBSTITUTO, ")
                                _insert_sql.Append("           CD_LOTE, CD_MATERIAL, ")
                                _insert_sql.Append("           CD_USUARIO, CD_USUARIOAT,  ")
                                _insert_sql.Append("           DS_MATERIAL, DS_OBS, ")
                                _insert_sql.Append("           DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, ")
                                _insert_sql.Append("           NR_QUANTIDADE_APONTADA, NR_QUANTIDADE_FT, ")
                                _insert_sql.Append("           VL_CUSTO_MEDIO, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, ")
                                _insert_sql.Append("           VL_CUSTO_TOTAL_QUANTIDADE_FT ")
                                _insert_sql.Append("       ) ")
                                _insert_sql.Append("VALUES (")
                                ' Almoxarifado and substitute item fall back to NULL when empty,
                                ' and text fields have their single quotes doubled before being
                                ' placed in the statement.
                                _insert_sql.Append(String.Format("          {0}, {1}, {2}, ", StringValue(_rst.Fields("CD_ALMOXARIFADO"), "NULL"), CodigoLancamento, _countItem))
                                _insert_sql.Append(String.Format("          {0}, {1}, ", _rst.Fields("CD_ITEM_PRODUZIDO").Value, StringValue(_rst.Fields("CD_ITEM_SUBSTITUTO"), "NULL")))
                                _insert_sql.Append(String.Format("          {0}, {1}, ", _rstTmp.Fields("CD_LOTE").Value, _rst.Fields("CD_MATERIAL").Value))
                                ' CD_USUARIO and DT_CADASTRO carry over from the original row,
                                ' while CD_USUARIOAT records the current user.
                                _insert_sql.Append(String.Format("          {0}, {1},  ", _rst.Fields("CD_USUARIO").Value, Codigo_Usuario))
                                _insert_sql.Append(String.Format("          '{0}', {1}, ", Replace(_rst.Fields("DS_MATERIAL").Value.ToString, "'", "''"), IIf(IsDBNull(_rst.Fields("DS_OBS").Value), "NULL", String.Format("'{0}'", Replace(_rst.Fields("DS_OBS").Value.ToString, "'", "''")))))

                                _insert_sql.Append(String.Format("          '{0}', {1}, {2}, ", Replace(_rst.Fields("DS_UNIDADE").Value.ToString, "'", "''"), FormatStandardDateTime(_rst.Fields("DT_CADASTRO").Value.ToString), _DataEntrada))
                                _insert_sql.Append(String.Format("          {0}, {1}, ", FormatDecimalValue(DecimalValue(_rstTmp.Fields("NR_QUANTIDADE"), 0D)), FormatDecimalValue(DecimalValue(_rst.Fields("NR_QUANTIDADE_FT"), 0D))))
                                _insert_sql.Append(String.Format("          {0}, {1}, ", FormatDecimalValue(DecimalValue(_rst.Fields("VL_CUSTO_MEDIO"), 0D)), FormatDecimalValue((_custo_medio * _rstTmp.Fields("NR_QUANTIDADE").Value).ToString)))
                                _insert_sql.Append(String.Format("          {0} ", FormatDecimalValue(DecimalValue(_rst.Fields("VL_CUSTO_TOTAL_QUANTIDADE_FT"), 0D))))
                                _insert_sql.Append("       ) ")

                                ' Runs on CnBanco inside the open transaction, so an error here
                                ' rolls back the removal and any rows already inserted.
                                CnBanco.Execute(_insert_sql.ToString)

                                _countItem += 1

                                _rstTmp.MoveNext()
                            Loop
                        End If
                    Finally
                        ' Closes the per-row recordset even when an insert fails; the error then
                        ' reaches the outer Catch.
                        If _rstTmp.State = ObjectStateEnum.adStateOpen Then
                            _rstTmp.Close()
                        End If
                        _rstTmp = Nothing
                    End Try

                    _rst.MoveNext()
                Loop
            End If

            Call Transacao_Finalizar(Me)
        Catch ex As Exception
            ' Any failure cancels the transaction, which also undoes AtualizarLoteItensProduzidos.
            ' The error is reported through Trata_Erros and not rethrown.
            Call Transacao_Cancelar(Me)
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        Finally
            If _rst.State = ObjectStateEnum.adStateOpen Then
                _rst.Close()
            End If
            _rst = Nothing
        End Try
    End Sub
#End Region
End Class
