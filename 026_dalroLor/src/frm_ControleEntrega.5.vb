' Loads the items of a delivery, identified by a launch code and an origin, into the item grid. It
' then recomputes the delivery's overall status from those items and writes it back to
' TBL_ENTREGAS. BuscarItensEntrega chooses a source view, may first call GravarEntregaItensVenda
' or GravarEntregaItensPDV when item counts differ, fills dgv_Pesquisa_Itens and sets the form
' fields devolucaoTotal and statusEntrega. ColorirGridItens paints status cells after loading and
' after each edit. The CellValidating handler checks typed quantities and recomputes the row's
' remaining quantity, status and delivered total.
Imports ADODB
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

#Region " Metodos "

    ''' <summary>
    ''' Busca os itens da entrega
    ''' </summary>
    ''' <param name="codigoLancamento"></param>
    ''' <param name="adicionar"></param>
    ''' <param name="origem"></param>
    ''' <remarks></remarks>
    Private Sub BuscarItensEntrega(ByVal codigoLancamento As Integer, ByVal adicionar As Boolean, ByVal origem As String)
        Try

            ' Doubles single quotes so origem can sit inside the quoted SQL literals built below.
            ' For example, O'x becomes O''x.
            If origem IsNot Nothing Then origem = origem.Replace("'", "''")

            ' The grid is cleared only when adicionar is True. That matches the loop, which adds
            ' rows only in that mode; otherwise the existing rows stay and only the status is
            ' recomputed.
            If adicionar And dgv_Pesquisa_Itens.Rows.Count > 0 Then
                dgv_Pesquisa_Itens.Rows.Clear()
            End If

            ' The filter text is built once here and reused by whichever view is chosen below.
            Dim where As String = String.Format("CD_LANCAMENTO = ({0})", codigoLancamento)

            ' The pickup-point box accepts several codes separated by ';' or ','. Entries that are
            ' not integers are dropped, so "3; x, 7" gives IN(3,7). If nothing parses, IN(NULL) is
            ' used, which matches no row.
            If txt_PontoRetirada.Text <> "" Then
                Dim pontos As New List(Of String)
                For Each ponto As String In txt_PontoRetirada.Text.Split(";"c, ","c)
                    Dim codigoPonto As Long
                    If Long.TryParse(ponto.Trim(), codigoPonto) Then pontos.Add(codigoPonto.ToString())
                Next
                where &= " AND (CD_PONTO_RETIRADA IN( " & If(pontos.Count > 0, String.Join(",", pontos), "NULL") & "))"
            End If

            where &= " AND NR_QUANTIDADE > 0"

            where &= " AND DS_ORIGEM = '" & origem & "'"

            ' A new recordset bound to the shared connection.
            Dim rs = New Recordset()
            Dim lConsulta As String = Nothing
            Dim verExistente As Boolean = False
            ' dtRead refers to the same Recordset object as rs. Moving or closing one moves or
            ' closes the other.
            Dim dtRead As Recordset = rs
            rs.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount hold the real row count, which the
            ' comparisons and status rules below depend on.
            rs.CursorLocation = CursorLocationEnum.adUseClient

            ' This existence check uses only launch, origin and positive quantity, not the
            ' pickup-point filter. If SEL_ENTREGA_ITENS has no such rows, origin "Venda" reads
            ' SEL_ENTREGA_ITENS_VENDA and any other origin reads SEL_ENTREGA_ITENS_PDV.
            If Funcoes.Busca_Count("SEL_ENTREGA_ITENS", "CD_LANCAMENTO = " & codigoLancamento & " AND DS_ORIGEM = '" & origem & "'" & " AND NR_QUANTIDADE > 0") > 0 Then
                lConsulta = String.Format("SELECT DISTINCT * FROM SEL_ENTREGA_ITENS WHERE {0} ORDER BY CD_ITEM", where)
            ElseIf origem = "Venda" Then
                lConsulta = String.Format("SELECT DISTINCT * FROM SEL_ENTREGA_ITENS_VENDA WHERE {0} ORDER BY CD_ITEM", where)
            Else
                lConsulta = String.Format("SELECT DISTINCT * FROM SEL_ENTREGA_ITENS_PDV WHERE {0} ORDER BY CD_ITEM", where)
            End If

            ' Opens rs with the chosen query; rows are read from this recordset even if items are
            ' saved just below.
            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, lConsulta)

            Dim quantidadeEntregue As Decimal = 0.0
            If adicionar Then

                If origem = "Venda" Then

                    ' Compares the filtered recordset count with the invoice item count for the
                    ' launch. When they differ, the sale's delivery items are saved using the
                    ' company, delivery code and branch looked up for this launch.
                    If rs.RecordCount <> Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & codigoLancamento) Then
                        Try
                            ' CInt on each lookup result throws if a lookup returns text that is
                            ' not numeric. The inner Catch reports the error and loading
                            ' continues.
                            GravarEntregaItensVenda(codigoLancamento, CInt(Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_EMPRESA", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & codigoLancamento, "", "")), CInt(Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_ENTREGA", "TBL_ENTREGAS", "CD_LANCAMENTO = " & codigoLancamento & " AND DS_ORIGEM = 'Venda'", "", "")), CInt(Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_FILIAL", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & codigoLancamento, "", "")))
                        Catch ex As Exception
                            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                        End Try
                    End If

                Else

                    ' The same comparison for non-sale origins, against TBL_PDV_ITENS keyed by
                    ' CD_PDV.
                    If rs.RecordCount <> Funcoes.Busca_Count("TBL_PDV_ITENS", "CD_PDV = " & codigoLancamento) Then
                        Try
                            GravarEntregaItensPDV(codigoLancamento, CInt(Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_EMPRESA", "TBL_PDV", "CD_PDV = " & codigoLancamento, "", "")), CInt(Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_ENTREGA", "TBL_ENTREGAS", "CD_LANCAMENTO = " & codigoLancamento & " AND DS_ORIGEM = 'PDV'", "", "")), CInt(Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_FILIAL", "TBL_PDV", "CD_PDV = " & codigoLancamento, "", "")))
                        Catch ex As Exception
                            ' Errors from the PDV save are reported without stopping the item
                            ' listing.
                            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                        End Try
                    End If

                End If

            End If

            ' devolucaoTotal is False when the query returned rows and True when it returned none.
            If rs.RecordCount > 0 Then
                devolucaoTotal = False
                Do While Not rs.EOF
                    verExistente = False
                    ' Both per-row flags are reset so values from the previous row do not carry
                    ' over.
                    quantidadeEntregue = 0.0

                    Dim prontoRetirada As String

                    prontoRetirada = ""
                    ' Marks the item as fully delivered when quantity minus delivered is zero or
                    ' less. For example, 5 − 5 = 0 gives True.
                    If CDec(rs.Fields("NR_QUANTIDADE").Value - rs.Fields("NR_QUANTIDADE_ENTREGUE").Value) <= 0 Then
                        verExistente = True
                    End If

                    If IsDBNull(rs.Fields("CD_PONTO_RETIRADA").Value) = False Then
                        ' The pickup description is fetched from TBL_PONTO_RETIRADA by matching
                        ' its CD_LANCAMENTO against the row's pickup-point code.
                        prontoRetirada = Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "DS_DESCRICAO", "TBL_PONTO_RETIRADA", "CD_LANCAMENTO = " & dtRead.Fields("CD_PONTO_RETIRADA").Value, "", "")
                    End If

                    Dim localMaterial As String = ""

                    Try
                        ' Uses the material's registered stock location when one is set. Otherwise
                        ' it falls back to the location stored for that material and the row's
                        ' branch.
                        Dim cd_localizacao As String = Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_LOCALIZACAO_ESTOQUE_CADASTRO", "TBL_MATERIAIS", ("CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value), "", "")

                        If cd_localizacao <> "" Then
                            localMaterial = Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "DS_LOCALIZACAO", "TBL_MATERIAIS_LOCALIZACAO_ESTOQUE", ("CD_LOCALIZACAO = " & cd_localizacao), "", "")
                        Else
                            localMaterial = Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "DS_LOCALIZACAO", "TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL", ("CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & " AND CD_FILIAL = " & rs.Fields("CD_FILIAL").Value), "", "")
                        End If

                    Catch ex As Exception
                        ' Any lookup failure leaves the location blank instead of aborting the
                        ' load.
                        localMaterial = ""
                    End Try

                    ' A null delivered quantity stays 0, so the remaining calculation below still
                    ' works.
                    If Not rs.Fields("NR_QUANTIDADE_ENTREGUE").Value Is DBNull.Value Then
                        quantidadeEntregue = rs.Fields("NR_QUANTIDADE_ENTREGUE").Value
                    End If

                    If adicionar Then
                        ' se foi gerado um lancamento por produto, e o item entrege o produto todo no primeiro lancamento o item nao sera listado no segundo com quantidade zerada
                        If rs.Fields("NR_QUANTIDADE").Value > 0 Then
                            ' Values are passed positionally and must follow the grid's column
                            ' order. The to-deliver column starts at 0.0, and remaining is
                            ' quantity − delivered − in transit; for example 10 − 4 − 3 = 3.
                            dgv_Pesquisa_Itens.Rows.Add(
                                rs.Fields("CD_ITEM").Value,
                                rs.Fields("CD_MATERIAL").Value,
                                rs.Fields("DS_MATERIAL").Value,
                                Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "CD_CODBARRA", "TBL_MATERIAIS", "CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value, "", ""),
                                Funcoes.Busca_Campo_Tabela(String.Empty, Me.Name, "DS_ABREVIATURA", "TBL_MATERIAIS_UNIDADE", "CD_UNIDADE = ( SELECT CD_UNIDADE FROM TBL_MATERIAIS WHERE CD_MATERIAL = " & rs.Fields("CD_MATERIAL").Value & " )", "", ""),
                                rs.Fields("DS_OBS_ITEM").Value,
                                rs.Fields("CD_PONTO_RETIRADA").Value,
                                prontoRetirada,
                                localMaterial,
                                rs.Fields("NR_QUANTIDADE").Value,
                                0.0,
                                quantidadeEntregue,
                                rs.Fields("NR_QUANTIDADE_TRANSITO").Value,
                                CDec(rs.Fields("NR_QUANTIDADE").Value - quantidadeEntregue - rs.Fields("NR_QUANTIDADE_TRANSITO").Value),
                                verExistente,
                                rs.Fields("STATUS_ENTREGA_ITEM").Value)
                        End If
                    End If

                    ' Advancing dtRead advances rs, because both name the same recordset.
                    dtRead.MoveNext()
                Loop
            Else
                devolucaoTotal = True
            End If

            ' Closing dtRead closes rs as well.
            dtRead.Close()
            rs = Nothing
            dtRead = Nothing

            ' A second recordset for the status calculation; rStatus is an alias of it.
            Dim dtReadStatus As Recordset = New Recordset()
            Dim rStatus As Recordset = dtReadStatus
            dtReadStatus.ActiveConnection = ConexaoBd.CnBanco
            dtReadStatus.CursorLocation = CursorLocationEnum.adUseClient

            ' Assigning Nothing to an Integer gives 0, so all four counters start at zero.
            Dim qtdItemEntregues As Integer = Nothing
            Dim qtdItemParcial As Integer = Nothing

            Dim itemEmTransito As Integer = Nothing
            Dim itemEmTransitoParcial As Integer = Nothing

            ' Unlike the grid query, this one has no pickup-point filter, so the overall status
            ' counts every item of the launch, not only the rows shown.
            lConsulta = String.Format("SELECT DISTINCT * FROM SEL_ENTREGA_ITENS WHERE CD_LANCAMENTO  = {0} AND DS_ORIGEM = '{1}' AND NR_QUANTIDADE > 0 ORDER BY CD_ITEM", codigoLancamento, origem)

            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, dtReadStatus, lConsulta)

            ' The default status, kept when no rule below matches.
            statusEntrega = "Entrega Pendente"

            If dtReadStatus.RecordCount > 0 Then
                Do While Not dtReadStatus.EOF
                    verExistente = False

                    If Not dtReadStatus.Fields("NR_QUANTIDADE_ENTREGUE").Value Is DBNull.Value Then
                        ' Items with a recorded delivery of 0 are not counted as delivered or
                        ' partial.
                        If dtReadStatus.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0 Then
                            verExistente = False

                        Else
                            'o produto ESTA COM TOTAL ENTREGA FINALIZADA
                            If CDec(dtReadStatus.Fields("NR_QUANTIDADE").Value - dtReadStatus.Fields("NR_QUANTIDADE_ENTREGUE").Value) <= 0 Then
                                verExistente = True
                            End If

                            'IS2
                            If CDec(dtReadStatus.Fields("NR_QUANTIDADE").Value - dtReadStatus.Fields("NR_QUANTIDADE_ENTREGUE").Value - dtReadStatus.Fields("NR_QUANTIDADE_TRANSITO").Value) > 0 And CDec(dtReadStatus.Fields("NR_QUANTIDADE").Value - dtReadStatus.Fields("NR_QUANTIDADE_ENTREGUE").Value - dtReadStatus.Fields("NR_QUANTIDADE_TRANSITO").Value) <> CDec(dtReadStatus.Fields("NR_QUANTIDADE").Value) Then
                                qtdItemParcial += 1

                                'IS1
                            ElseIf verExistente = True Then
                                ' Fully delivered items are counted only when they did not already
                                ' count as partial.
                                qtdItemEntregues += 1

                            End If

                            quantidadeEntregue = dtReadStatus.Fields("NR_QUANTIDADE_ENTREGUE").Value

                        End If
                    Else
                        verExistente = False
                    End If

                    ' In-transit counts come from the item status text, which must match these
                    ' literals exactly.
                    If dtReadStatus.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega em Trânsito" Then
                        itemEmTransito += 1
                    ElseIf dtReadStatus.Fields("STATUS_ENTREGA_ITEM").Value = "Entrega em Trânsito (Parcial)" Then
                        itemEmTransitoParcial += 1
                    End If

                    'se existir itens entregues e a qtd de iten e igual a qtd de itens entregues
                    If qtdItemEntregues = dtReadStatus.RecordCount And qtdItemEntregues > 0 Then
                        statusEntrega = "Entrega Finalizada"

                        'se existir itens parciais
                    ElseIf qtdItemParcial > 0 Then
                        statusEntrega = "Entrega Parcial"

                        'para itens entregue finalizada
                    ElseIf qtdItemEntregues < rStatus.RecordCount And qtdItemEntregues > 0 Then
                        statusEntrega = "Entrega Parcial"
                    End If

                    ' The transit rules run after the delivery rules and override them. For
                    ' example, all 3 items in transit gives "Entrega em Trânsito" even if some are
                    ' also partially delivered.
                    If itemEmTransito = rStatus.RecordCount And itemEmTransito > 0 Then
                        statusEntrega = "Entrega em Trânsito"
                    ElseIf itemEmTransitoParcial > 0 Then
                        statusEntrega = "Entrega em Trânsito (Parcial)"
                    ElseIf itemEmTransito < rStatus.RecordCount And itemEmTransito > 0 Then
                        statusEntrega = "Entrega em Trânsito (Parcial)"
                    End If

                    rStatus.MoveNext()

                Loop

                ' Runs only when the status query returned rows. With no rows, statusEntrega is
                ' "Entrega Pendente" on the form but the table is not updated.
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TBL_ENTREGAS SET STATUS_ENTREGA = '{0}' WHERE CD_LANCAMENTO = {1} AND DS_ORIGEM = '{2}'", statusEntrega, codigoLancamento, origem))

            End If

            ' Closing rStatus closes dtReadStatus, since they are the same object.
            Call Fechar_Recordset(rStatus)
            rStatus = Nothing

            ' Recolors the item grid after it has been filled.
            Call ColorirGridItens()

            where = String.Empty
            lConsulta = String.Empty

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Colore os itens do grid de entrega
    ''' </summary>
    Private Sub ColorirGrid()
        ' Colors only the status column of the delivery grid. ForeColor is always reset, but a
        ' status outside this list keeps whatever background color the cell already had.
        For Each linha As DataGridViewRow In dgv_Pesquisa.Rows
            If Not linha.IsNewRow Then
                With linha.Cells("colSTATUS_ENTREGA")
                    .Style.ForeColor = Color.Black
                    If .Value = "Entrega Pendente" Then
                        .Style.BackColor = Color.White
                    ElseIf .Value = "Entrega Parcial" Then
                        .Style.BackColor = Color.Yellow
                    ElseIf .Value = "Entrega Finalizada" Then
                        .Style.BackColor = Color.LightGreen
                    ElseIf .Value = "Entrega em Trânsito" Then
                        .Style.BackColor = Color.LightBlue
                    ElseIf .Value = "Entrega em Trânsito (Parcial)" Then
                        .Style.BackColor = Color.LightCyan
                    End If
                End With
            End If
        Next

    End Sub

    ''' <summary>
    ''' colore os itens do grid 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ColorirGridItens()
        ' Uses the same color mapping as ColorirGrid, plus "Enviado para Carga" for item rows.
        For Each linha As DataGridViewRow In dgv_Pesquisa_Itens.Rows
            If Not linha.IsNewRow Then
                With linha.Cells("colSTATUS_ENTREGA_ITEM")
                    .Style.ForeColor = Color.Black
                    If .Value = "Entrega Pendente" Then
                        .Style.BackColor = Color.White
                    ElseIf .Value = "Entrega Parcial" Then
                        .Style.BackColor = Color.Yellow
                    ElseIf .Value = "Entrega Finalizada" Then
                        .Style.BackColor = Color.LightGreen
                    ElseIf .Value = "Entrega em Trânsito" Then
                        .Style.BackColor = Color.LightBlue
                    ElseIf .Value = "Entrega em Trânsito (Parcial)" Then
                        .Style.BackColor = Color.LightCyan
                    ElseIf .Value = "Enviado para Carga" Then
                        .Style.BackColor = Color.LightSkyBlue
                    End If
                End With
            End If
        Next

        ' Lets the UI repaint the new colors right away.
        Application.DoEvents()

    End Sub
#End Region

#Region " Eventos "

    Private Sub dgv_Pesquisa_Itens_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgv_Pesquisa_Itens.CellValidating

        ' Clears the error mark on the to-deliver cell whenever its stored value is numeric,
        ' whichever column is being validated.
        If IsNumeric(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value) Then
            dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").ErrorText = String.Empty
        End If

        If dgv_Pesquisa_Itens.Columns(e.ColumnIndex).Name = "colNR_QUANTIDADE_ENTREGAR" Then
            ' Skips validation when the user changed nothing, so revisiting a cell does not add
            ' its quantity again.
            If Not dgv_Pesquisa_Itens.IsCurrentCellDirty Then Return

            If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                ' An empty entry is flagged, the edit is undone and edit mode is closed.
                dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").ErrorText = "Informe a quantidade!"
                dgv_Pesquisa_Itens.CancelEdit()
                dgv_Pesquisa_Itens.EndEdit()
                Return
            Else
                If Not IsNumeric(e.FormattedValue) Then
                    dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").ErrorText = "A quantidade deve ser numérica!"
                    dgv_Pesquisa_Itens.CancelEdit()
                    dgv_Pesquisa_Itens.EndEdit()
                    Return
                Else

                    ' Rejects amounts above the remaining balance. For example, with 3 remaining,
                    ' typing 5 is cancelled.
                    If e.FormattedValue > CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_RESTANTE").Value) Then
                        dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").ErrorText = "A quantidade entregue não pode ser maior que o saldo disponível!"
                        dgv_Pesquisa_Itens.CancelEdit()
                        Return
                    Else

                        If IsNumeric(e.FormattedValue) = True Then
                            ' Recomputes remaining as quantity − typed − in transit − delivered,
                            ' using the delivered value from before this edit. For example, 10 − 2
                            ' − 3 − 4 = 1.
                            dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_RESTANTE").Value = CDbl(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value) - CDbl(e.FormattedValue) - CDbl(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_TRANSITO").Value) - dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value
                        End If

                        ' Finalized when quantity − typed − delivered is zero or less; for
                        ' example, 10 − 6 − 4 = 0.
                        If CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value - e.FormattedValue - dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value) <= 0 Then

                            dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Finalizada"

                        ElseIf CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value - e.FormattedValue - dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value) > 0 And CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_TRANSITO").Value) > 0 And CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value) <> CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_TRANSITO").Value) Then
                            ' Chosen when something is still owed, some quantity is in transit,
                            ' and the transit amount is not the whole quantity.
                            dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega em Trânsito (Parcial)"

                        ElseIf CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value - e.FormattedValue - dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value) > 0 And CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value - e.FormattedValue - dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value) <> CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value) Then
                            ' Partial when something is still owed but less than the full
                            ' quantity, meaning part is typed or already delivered.
                            dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Parcial"
                        Else
                            dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Pendente"

                        End If

                        ' Repaints the row colors for the new status.
                        Call ColorirGridItens()

                        ' Must run after the remaining and status updates above, because they read
                        ' the old delivered value. The typed amount is formatted to four decimals
                        ' and added to the delivered total.
                        dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value = dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value + CDec(e.FormattedValue).ToString("N4")
                        Application.DoEvents()

                    End If

                End If

            End If

        ElseIf dgv_Pesquisa_Itens.Columns(e.ColumnIndex).Name = "colOBS_MATERIAL" Then

            ' Editing the observation column resets the row's to-deliver quantity to zero.
            dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value = 0.0

        End If

    End Sub

#End Region

End Class
