' Drives the delivery-control search screen, turning the filter fields into one SQL query over
' SEL_ENTREGAS and filling the deliveries grid from an ADODB recordset. Pesquisar first validates
' the date range, may call the pending-record routines for sales and/or PDV, then builds the WHERE
' text (sSql) and the SELECT/JOIN text (cSql) separately and joins them. For each result row it
' calls BuscarItensEntrega and then reads the form-level statusEntrega and devolucaoTotal to
' decide whether the row is added. The grid's selection handler calls BuscarItensEntrega again for
' the chosen row and reuses statusEntrega to refresh that row and the reversal button.
' ListaCodigos turns typed code lists into the text placed inside SQL IN clauses.
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failure inside the Try closes the recordset, ends the loading indicator and reports the
    ''' error through Trata_Erros instead of propagating it.
    ''' </summary>
    Public Sub Pesquisar()
        Dim sSql As String
        Dim cSql As String
        Dim rst As Recordset
        Dim sDocumento As String
        Dim fUsuario As Mivorio.Empresarial.Entities.Usuarios.Usuario
        Dim usuarioRepositorio = New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
        Try

            If (Me.dgv_Pesquisa.Rows.Count > 0) Then dgv_Pesquisa.Rows.Clear()
            If (Me.dgv_Pesquisa_Itens.Rows.Count > 0) Then dgv_Pesquisa_Itens.Rows.Clear()

            ' Yields to the message loop so the cleared grids repaint before the database work
            ' starts.
            Application.DoEvents()

            sSql = ""
            ' Clears earlier error icons on both date boxes so only the current validation result
            ' is shown.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Inicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Final, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' Both dates are required: the method stops here, before touching the database or
            ' starting the loading indicator, so no Loading_Fim is needed on these exits.
            If (Not IsDate(txt_Data_Inicial.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Inicial, "É necessário informar a Data Inicial e a Data Final para continuar", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            ElseIf (Not IsDate(txt_Data_Final.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data_Final, "É necessário informar a Data Inicial e a Data Final para continuar", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            Loading_Inicia(False)

            ' Origin index 1 handles only sales, index 2 only PDV, and any other index handles
            ' both. A routine runs only when its view has at least one row whose DT_EMISSAO falls
            ' in the typed range.
            If (cmbOrigem.SelectedIndex = 1) Then
                If (Busca_Count("SEL_ENTREGAS_VENDAS", "DT_EMISSAO BETWEEN '" & txt_Data_Inicial.Text & "' AND '" & txt_Data_Final.Text & "'") > 0) Then
                    GravarEntregaVendasPendentes()
                End If
            ElseIf (cmbOrigem.SelectedIndex = 2) Then
                If (Busca_Count("SEL_ENTREGAS_PDV", "DT_EMISSAO BETWEEN '" & txt_Data_Inicial.Text & "' AND '" & txt_Data_Final.Text & "'") > 0) Then
                    GravarEntregaPDVPendentes()
                End If
            Else
                If (Busca_Count("SEL_ENTREGAS_VENDAS", "DT_EMISSAO BETWEEN '" & txt_Data_Inicial.Text & "' AND '" & txt_Data_Final.Text & "'") > 0) Then
                    GravarEntregaVendasPendentes()
                End If

                If (Busca_Count("SEL_ENTREGAS_PDV", "DT_EMISSAO BETWEEN '" & txt_Data_Inicial.Text & "' AND '" & txt_Data_Final.Text & "'") > 0) Then
                    GravarEntregaPDVPendentes()
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando dados."
            Application.DoEvents()

            'Filtro de visualização de NF: Bloquear Visualizar Nota/Cupom Outros Vendedores
            sSql = "(SEL_ENTREGAS.CD_LANCAMENTO > 0)" & vbNewLine

            ' When the setting is on and the user is linked to a vendor code, only that vendor's
            ' documents are listed.
            If Variaveis.X_Bloquear_Visualizar_NF_Outros_Vendedores AndAlso Variaveis.Codigo_Usuario_Vendedor > 0 Then
                sSql &= $" AND (CD_VENDEDOR = { Variaveis.Codigo_Usuario_Vendedor })" & vbNewLine
            End If

            ' The numeric user code is used as a Boolean, so any nonzero code enters this block.
            ' Administrators get an empty string; other users are limited to the current filial.
            If Variaveis.Codigo_Usuario Then
                fUsuario = usuarioRepositorio.ObterUsuario(Variaveis.Codigo_Usuario)
                sSql &= $"{If(fUsuario.Administrador, "", $"AND (SEL_ENTREGAS.CD_FILIAL = { Variaveis.Codigo_Filial })")}" & vbNewLine
            End If

            ' ListaCodigos returns "NULL" when no valid code is typed, which makes the IN clause
            ' match no rows.
            If (txt_Cliente.Text <> "") Then sSql = sSql & " AND (CD_CLIENTE IN( " & ListaCodigos(txt_Cliente.Text) & "))" & vbNewLine

            If (IsDate(txt_Data_Inicial.Text)) And (IsDate(txt_Data_Final.Text)) Then

                ' Index 1 filters on the load's expected delivery date, which needs the TBL_CARGA
                ' join added for that same index below. Other indexes filter on emission date.
                ' Times 00:00:00 and 23:59:59 make both end days fully inclusive.
                If (cmb_FiltroData.SelectedIndex = 1) Then
                    sSql = sSql & " AND (TBL_CARGA.DT_PREVISAO_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_Data_Inicial.Text), "yyyy-MM-dd  00:00:00") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_Data_Final.Text), "yyyy-MM-dd  23:59:59") & "', 102))" & vbNewLine
                Else
                    sSql = sSql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_Data_Inicial.Text), "yyyy-MM-dd  00:00:00") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_Data_Final.Text), "yyyy-MM-dd  23:59:59") & "', 102))" & vbNewLine
                End If
            ElseIf IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                sSql = sSql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd  00:00:00") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd  23:59:59") & "', 102))" & vbNewLine
            End If

            ' SelectedIndex 0 adds no status filter. Each result row is checked again against
            ' statusEntrega in the reading loop.
            If (cmb_FiltroStatusEntrega.SelectedIndex = 1) Then sSql = sSql & " AND STATUS_ENTREGA = 'Entrega Pendente' " & vbNewLine
            If (cmb_FiltroStatusEntrega.SelectedIndex = 2) Then sSql = sSql & " AND STATUS_ENTREGA  = 'Entrega Parcial' " & vbNewLine
            If (cmb_FiltroStatusEntrega.SelectedIndex = 3) Then sSql = sSql & " AND STATUS_ENTREGA  = 'Entrega em Trânsito' " & vbNewLine
            If (cmb_FiltroStatusEntrega.SelectedIndex = 4) Then sSql = sSql & " AND STATUS_ENTREGA  = 'Entrega em Trânsito (Parcial)' " & vbNewLine
            If (cmb_FiltroStatusEntrega.SelectedIndex = 5) Then sSql = sSql & " AND STATUS_ENTREGA  = 'Entrega Finalizada' " & vbNewLine

            ' Invariant culture keeps the decimal separator a dot in the SQL text whatever the
            ' machine's regional settings are.
            If (IsNumeric(txt_Documento_Inicial.Text) And IsNumeric(txt_Documento_Final.Text)) Then
                sSql = sSql & " AND (SEL_ENTREGAS.NR_DOCUMENTO " & " BETWEEN " & CDec(txt_Documento_Inicial.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " AND " & CDec(txt_Documento_Final.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ")" & vbNewLine
            End If

            ' The launch number is written into the SQL only when it is numeric.
            If (Trim(txt_Lancamento.Text) <> "") And IsNumeric(txt_Lancamento.Text) Then
                sSql = sSql & " AND (SEL_ENTREGAS.CD_LANCAMENTO = " & txt_Lancamento.Text & ")" & vbNewLine
            End If

            If (ed_Filial.Text <> "") Then
                sSql = sSql & " AND (SEL_ENTREGAS.CD_FILIAL IN( " & ListaCodigos(ed_Filial.Text) & "))" & vbNewLine
            End If

            If (txt_Serie.Text <> "") Then
                sSql = sSql & " AND (CD_SERIE_NF IN ( " & ListaCodigos(txt_Serie.Text) & "))" & vbNewLine
            End If

            If (txt_Cliente.Text <> "") Then sSql = sSql & " AND (CD_CLIENTE IN(" & ListaCodigos(txt_Cliente.Text) & "))" & vbNewLine

            If (txt_Natureza.Text <> "") Then sSql = sSql & " AND (CD_CME IN( " & ListaCodigos(txt_Natureza.Text) & "))" & vbNewLine

            If (txt_PontoRetirada.Text <> "") Then sSql = sSql & " AND (CD_PONTO_RETIRADA IN( " & ListaCodigos(txt_PontoRetirada.Text) & "))" & vbNewLine

            ' Matches the origin choice used for the pending-record step above; index 0 leaves
            ' both origins in.
            If cmbOrigem.SelectedIndex = 1 Then
                sSql = sSql & " AND DS_ORIGEM = 'Venda'"
            ElseIf cmbOrigem.SelectedIndex = 2 Then
                sSql = sSql & " AND DS_ORIGEM = 'PDV'"
            End If

            rst = New Recordset
            With rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO fill RecordCount, which is tested after the
                ' recordset is opened.
                .CursorLocation = CursorLocationEnum.adUseClient

                st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                ' The expected-delivery date column and the TBL_CARGA joins are added when
                ' filtering by that date or when a single numeric pickup point is typed.
                If cmb_FiltroData.SelectedIndex = 1 Or IsNumeric(txt_PontoRetirada.Text) Then
                    cSql = "SELECT DISTINCT SEL_ENTREGAS.* , TBL_CARGA.DT_PREVISAO_ENTREGA " & vbNewLine
                Else
                    cSql = "SELECT DISTINCT SEL_ENTREGAS.* " & vbNewLine
                End If

                ' A single numeric nature code brings in the item table's CD_CME column. DISTINCT
                ' then collapses rows repeated by the one-to-many item join that share the same
                ' CD_CME.
                If IsNumeric(txt_Natureza.Text) Then

                    If cmb_FiltroData.SelectedIndex = 1 Or IsNumeric(txt_PontoRetirada.Text) Then
                        cSql &= " ,TBL_NOTAS_FATURAMENTO_ITENS.CD_CME " &
                                "FROM SEL_ENTREGAS " &
                                "LEFT JOIN TBL_NOTAS_FATURAMENTO_ITENS ON SEL_ENTREGAS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " &
                                "LEFT JOIN TBL_CARGA_ITENS ON TBL_CARGA_ITENS.CD_LANCAMENTO = SEL_ENTREGAS.CD_LANCAMENTO " &
                                "LEFT JOIN TBL_CARGA ON TBL_CARGA.CD_CARGA = TBL_CARGA_ITENS.CD_CARGA " & vbNewLine
                    Else
                        cSql &= " ,TBL_NOTAS_FATURAMENTO_ITENS.CD_CME " &
                                "FROM SEL_ENTREGAS " &
                                "LEFT JOIN TBL_NOTAS_FATURAMENTO_ITENS ON SEL_ENTREGAS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " & vbNewLine
                    End If
                Else
                    cSql = cSql & " FROM SEL_ENTREGAS " & vbNewLine

                    If cmb_FiltroData.SelectedIndex = 1 Or IsNumeric(txt_PontoRetirada.Text) Then
                        cSql = cSql & " LEFT JOIN TBL_NOTAS_FATURAMENTO_ITENS ON SEL_ENTREGAS.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO" &
                                " LEFT JOIN TBL_CARGA_ITENS ON TBL_CARGA_ITENS.CD_LANCAMENTO = SEL_ENTREGAS.CD_LANCAMENTO" &
                                " LEFT JOIN TBL_CARGA ON TBL_CARGA.CD_CARGA = TBL_CARGA_ITENS.CD_CARGA " & vbNewLine
                    End If
                End If

                ' Highest launch code comes first. The whole filter is wrapped in parentheses so
                ' it combines as one condition.
                cSql = cSql & " WHERE (" & sSql & ") ORDER BY CD_LANCAMENTO DESC" & vbNewLine
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, cSql)
                sDocumento = ""
                ' Reset before the loop; the loop reads it after each BuscarItensEntrega call to
                ' skip rows.
                devolucaoTotal = False

                If .RecordCount > 0 Then
                    While Not .EOF

                        sDocumento = ""
                        Dim statusVazio As Boolean = True

                        ' True is passed for the first record, or while the grid is still empty;
                        ' every later record gets False.
                        If rst.AbsolutePosition = 1 Or Me.dgv_Pesquisa.Rows.Count = 0 Then
                            BuscarItensEntrega(.Fields("CD_LANCAMENTO").Value, True, rst.Fields("DS_ORIGEM").Value)
                        Else
                            BuscarItensEntrega(.Fields("CD_LANCAMENTO").Value, False, rst.Fields("DS_ORIGEM").Value)
                        End If

                        Application.DoEvents()

                        ' The update date becomes dd/MM/yyyy by taking characters 9–10, 6–7 and
                        ' 1–4 of its string form. This assumes that string begins with a
                        ' yyyy-MM-dd layout; otherwise the column stays blank.
                        If .Fields("DT_ATUALIZACAO_ENTREGA").Value IsNot System.DBNull.Value Then
                            If IsDate(.Fields("DT_ATUALIZACAO_ENTREGA").Value) Then
                                sDocumento = Mid(CStr(.Fields("DT_ATUALIZACAO_ENTREGA").Value), 9, 2) & "/" & Mid(CStr(.Fields("DT_ATUALIZACAO_ENTREGA").Value), 6, 2) & "/" & Mid(CStr(.Fields("DT_ATUALIZACAO_ENTREGA").Value), 1, 4)
                            End If
                        End If
                        'id=14702 - Filtro de status de entrega corrigido
                        If cmb_FiltroStatusEntrega.SelectedIndex > 0 Then
                            If cmb_FiltroStatusEntrega.Text <> statusEntrega Then
                                statusVazio = False
                            End If
                        End If

                        If Not devolucaoTotal Then
                            If statusVazio Then
                                ' Client name, vendor name and client address each come from a
                                ' separate TBL_ENTIDADES lookup, so every added row costs three
                                ' extra queries. The value order must match the grid's column
                                ' order.
                                Me.dgv_Pesquisa.Rows.Add(New Object() {rst.Fields("CD_LANCAMENTO").Value, rst.Fields("NR_DOCUMENTO").Value, rst.Fields("CD_FILIAL").Value, rst.Fields("DS_ORIGEM").Value, Busca_Campo_Tabela("", Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & rst.Fields("CD_CLIENTE").Value, "", ""), CDate(rst.Fields("DT_EMISSAO").Value).ToString("dd/MM/yyyy"), sDocumento, Busca_Campo_Tabela("", Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & rst.Fields("CD_VENDEDOR").Value, "", ""), Busca_Campo_Tabela("", Me.Name, "DS_ENDERECO", "TBL_ENTIDADES", "CD_ENTIDADE = " & rst.Fields("CD_CLIENTE").Value, "", ""), rst.Fields("DS_OBS").Value, statusEntrega, rst.Fields("CD_CLIENTE").Value, rst.Fields("CD_VENDEDOR").Value, rst.Fields("CD_SERIE_NF").Value, .Fields("CD_EMPRESA").Value})
                            End If
                        End If
                        .MoveNext()

                    End While
                End If

                .Close()
                rst = Nothing
            End With

            ' An empty result also clears the items grid, since BuscarItensEntrega may have filled
            ' it for rows that were then skipped.
            If dgv_Pesquisa.Rows.Count = 0 Then
                dgv_Pesquisa_Itens.Rows.Clear()
            Else
                ColorirGrid()
            End If

            Loading_Fim(False)

            sSql = String.Empty
            cSql = String.Empty

            st_Pesquisa.Text = "Pronto."
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch ex As Exception
            ' Closes the recordset if it was left open by the failure and ends the loading
            ' indicator started above.
            Call Fechar_Recordset(rst)
            Loading_Fim(False)
            Trata_Erros(String.Concat(ex.Message, vbNewLine, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Splits on semicolons or commas and keeps only pieces that parse as Long, re-emitting them
    ''' comma-separated. For example, "12; 7,abc" gives "12,7", since surrounding spaces are allowed
    ''' by TryParse. Empty or all-invalid input gives "NULL".
    ''' </summary>
    Friend Shared Function ListaCodigos(texto As String) As String
        Dim codigos As New List(Of String)
        Dim codigo As Long
        For Each item As String In texto.Split(";"c, ","c)
            If Long.TryParse(item, codigo) Then codigos.Add(codigo.ToString())
        Next
        If codigos.Count = 0 Then Return "NULL"
        Return String.Join(",", codigos)
    End Function

    Private Sub cmb_FiltroData_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_FiltroData.SelectedIndexChanged
        ' Indexes 0 and 1 clear both dates, so the user must type them before Pesquisar accepts
        ' the search. Other indexes default both dates to today.
        If cmb_FiltroData.SelectedIndex = 0 Or cmb_FiltroData.SelectedIndex = 1 Then
            txt_Data_Inicial.Text = String.Empty
            txt_Data_Final.Text = String.Empty
        Else
            txt_Data_Inicial.Text = Now.Date.ToString("dd/MM/yyyy")
            txt_Data_Final.Text = Now.Date.ToString("dd/MM/yyyy")
        End If
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgv_Pesquisa.SelectionChanged
        ' Selection can change to no row, for example while the grid is being cleared.
        If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
        ' Reloads the items of the selected launch, passing its origin, then copies the resulting
        ' statusEntrega back into the row's status cell.
        BuscarItensEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, True, CStr(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value))

        dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value = statusEntrega

        ' Reversing a delivery is allowed for every status except "Entrega Pendente".
        If statusEntrega <> "Entrega Pendente" Then
            btnEstornarEntrega.Enabled = True
        Else
            btnEstornarEntrega.Enabled = False
        End If

        ColorirGrid()
    End Sub

End Class
