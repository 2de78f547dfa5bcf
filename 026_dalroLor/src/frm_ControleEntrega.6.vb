' Keeps the delivery-tracking tables in step with the form's two grids. GravarEntrega finds or
' creates the TBL_ENTREGAS header for the selected row of dgv_Pesquisa, then writes one
' TBL_ENTREGA_ITENS row for each row of dgv_Pesquisa_Itens, through the shared recordsets
' TbEntrega and TbEntregaItens. Grid edits and the load menu items call it with different optional
' arguments, then reload the items through BuscarItensEntrega. The branch field checks
' semicolon-separated codes against TBL_EMPRESAS_FILIAIS, and two buttons open child MDI forms
' that are given a reference to this form.
Imports System.ComponentModel

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form


#Region "Métodos"
    ''' <summary>
    ''' Saves or updates the delivery; every header value comes from dgv_Pesquisa.CurrentRow, so a
    ''' row must be selected. cdItem picks the one item row that gets obsItem, carga,
    ''' quantidadeEntrega or estorno; the other rows get their grid values only. Both numeric
    ''' defaults are 0, so by default no item matches a nonzero code and nothing is added.
    ''' </summary>
    Private Sub GravarEntrega(ByVal cdLancamento As Integer, Optional ByVal obsEntrega As String = Nothing, Optional obsItem As String = Nothing, Optional ByVal cdItem As Integer = Nothing, Optional ByVal carga As Boolean = False, Optional ByVal quantidadeEntrega As Decimal = Nothing, Optional ByVal estorno As Boolean = False)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQLAux As String = ""

            ' Both branches run the same query, but an open ADODB recordset must be closed before
            ' it can be opened again.
            If TbEntrega.State = ADODB.ObjectStateEnum.adStateClosed Then
                ' Single quotes in the origin are doubled so the text stays inside its SQL
                ' literal.
                SQLAux = "SELECT * FROM DBO.TBL_ENTREGAS WHERE (CD_LANCAMENTO = " & cdLancamento & " AND DS_ORIGEM = '" & Replace(Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value), "'", "''") & "')"
                TbEntrega.Open(SQLAux, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                SQLAux = String.Empty

            ElseIf TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbEntrega.Close()

                SQLAux = "SELECT * FROM DBO.TBL_ENTREGAS WHERE (CD_LANCAMENTO = " & cdLancamento & " AND DS_ORIGEM = '" & Replace(Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value), "'", "''") & "')"

                TbEntrega.Open(SQLAux, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                SQLAux = String.Empty

            End If

            ' An empty result means no header exists yet. Only a new header gets an emission date
            ' and a CD_ENTREGA from Busca_MaxItem; an existing header keeps both.
            If TbEntrega.RecordCount < 1 Then

                TbEntrega.AddNew()

                Dim dataEmissao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_EMISSAO", "SEL_ENTREGA_ITENS", "CD_LANCAMENTO = " & cdLancamento & " AND DS_ORIGEM = '" & Replace(Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value), "'", "''") & "'", "", "")

                Dim dataEmissaoEntrega As Date
                ' If the lookup does not give a date, today's date is used.
                If IsDate(dataEmissao) Then
                    dataEmissaoEntrega = dataEmissao
                Else
                    dataEmissaoEntrega = Now.Day & "/" & Now.Month & "/" & Now.Year
                End If

                ' The date is stored as day/month/year text with no zero padding, so day 5 of
                ' month 3 is written as "5/3/" followed by the year.
                TbEntrega.Fields("DT_EMISSAO").Value = dataEmissaoEntrega.Day & "/" & dataEmissaoEntrega.Month & "/" & dataEmissaoEntrega.Year
                TbEntrega.Fields("CD_ENTREGA").Value = Busca_MaxItem("CD_ENTREGA", "TBL_ENTREGAS", "")
            End If
            ' These fields are written on every call, for new and existing headers alike, so the
            ' grid row's current values replace what was stored.
            TbEntrega.Fields("CD_LANCAMENTO").Value = cdLancamento
            TbEntrega.Fields("CD_FILIAL").Value = dgv_Pesquisa.CurrentRow.Cells("colCD_FILIAL").Value
            TbEntrega.Fields("NR_DOCUMENTO").Value = dgv_Pesquisa.CurrentRow.Cells("colNR_DOCUMENTO").Value
            TbEntrega.Fields("CD_CLIENTE").Value = dgv_Pesquisa.CurrentRow.Cells("colCD_CLIENTE").Value

            TbEntrega.Fields("DT_ATUALIZACAO_ENTREGA").Value = Now.Day & "/" & Now.Month & "/" & Now.Year
            TbEntrega.Fields("CD_SERIE_NF").Value = dgv_Pesquisa.CurrentRow.Cells("colCD_SERIE_NF").Value
            TbEntrega.Fields("CD_VENDEDOR").Value = dgv_Pesquisa.CurrentRow.Cells("colCD_VENDEDOR").Value
            TbEntrega.Fields("ENDERECO_ENTREGA").Value = dgv_Pesquisa.CurrentRow.Cells("colDS_ENDERECO").Value

            ' With no obsEntrega passed, the grid's budget observation is written back unchanged.
            TbEntrega.Fields("DS_OBS").Value = IIf(obsEntrega IsNot Nothing, obsEntrega, dgv_Pesquisa.CurrentRow.Cells("colOBS_ORCAMENTO").Value)
            TbEntrega.Fields("STATUS_ENTREGA").Value = dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value
            TbEntrega.Fields("CD_EMPRESA").Value = dgv_Pesquisa.CurrentRow.Cells("colCD_EMPRESA").Value

            TbEntrega.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
            TbEntrega.Fields("CD_USUARIO_AT").Value = Variaveis.Codigo_Usuario

            TbEntrega.Fields("DS_ORIGEM").Value = dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value

            ' The header is committed before the item loop because each item query and row uses
            ' its CD_ENTREGA.
            TbEntrega.Update()

            Application.DoEvents()

            ' Each grid item is written on every call, not just the item named by cdItem.
            For i As Integer = 0 To dgv_Pesquisa_Itens.Rows.Count - 1
                If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' Each item is matched on CD_ENTREGA plus CD_ITEM, so at most one row per item
                    ' is edited here.
                    SQLAux = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & TbEntrega.Fields("CD_ENTREGA").Value & ") AND (CD_ITEM = " & dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value & ")"
                    TbEntregaItens.Open(SQLAux, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    SQLAux = String.Empty

                ElseIf TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbEntregaItens.Close()
                    SQLAux = "SELECT * FROM DBO.TBL_ENTREGA_ITENS WHERE (CD_ENTREGA = " & TbEntrega.Fields("CD_ENTREGA").Value & ") AND (CD_ITEM = " & dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value & ")"
                    TbEntregaItens.Open(SQLAux, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    SQLAux = String.Empty

                End If

                ' A missing item row is created with a new CD_ID from Busca_MaxItem.
                If TbEntregaItens.RecordCount < 1 Then
                    TbEntregaItens.AddNew()
                    TbEntregaItens.Fields("CD_ID").Value = Busca_MaxItem("CD_ID", "TBL_ENTREGA_ITENS", "")
                End If

                TbEntregaItens.Fields("CD_ENTREGA").Value = TbEntrega.Fields("CD_ENTREGA").Value
                TbEntregaItens.Fields("CD_ITEM").Value = dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value
                TbEntregaItens.Fields("CD_MATERIAL").Value = dgv_Pesquisa_Itens.Rows(i).Cells("colCD_MATERIAL").Value

                ' Only the item whose code equals cdItem gets the caller's changes.
                If dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value = cdItem Then
                    TbEntregaItens.Fields("DS_OBS_ITEM").Value = IIf(obsItem IsNot Nothing, obsItem, dgv_Pesquisa_Itens.Rows(i).Cells("colOBS_MATERIAL").Value)

                    If carga Then
                        TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE_RESTANTE").Value)
                    End If

                    ' Delivered quantities add up: 2.5 already stored plus a new 1.5 gives 4.0,
                    ' and a NULL total is replaced by the new amount. A reversal runs only when no
                    ' positive quantity was passed, and it zeroes both the delivered and the load
                    ' quantities.
                    If quantidadeEntrega > 0 Then
                        If TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value IsNot DBNull.Value Then
                            TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value + quantidadeEntrega

                        Else
                            TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = quantidadeEntrega
                        End If
                    ElseIf estorno Then
                        TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0
                        TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = 0
                    End If
                Else
                    TbEntregaItens.Fields("DS_OBS_ITEM").Value = dgv_Pesquisa_Itens.Rows(i).Cells("colOBS_MATERIAL").Value
                End If

                ' The load quantity is capped at the grid's remaining quantity, so 10 available
                ' with 6 remaining is saved as 6. A NULL value is not Nothing but fails IsNumeric,
                ' so it falls through to 0.
                If TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value IsNot Nothing And IsNumeric(TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value) Then
                    If TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value > CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE_RESTANTE").Value) Then
                        TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE_RESTANTE").Value)
                    Else
                        If Not estorno Then
                            TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value
                        End If
                    End If
                Else
                    TbEntregaItens.Fields("NR_QUANTIDADE_DISPONIVEL_CARGA").Value = 0
                End If

                ' Ordered, pickup point, in-transit and item status are copied from the grid on
                ' every call, so status text set in the grid before the call is what gets saved.
                TbEntregaItens.Fields("NR_QUANTIDADE").Value = CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE").Value)

                TbEntregaItens.Fields("CD_PONTO_RETIRADA").Value = dgv_Pesquisa_Itens.Rows(i).Cells("colCD_PONTO_RETIRADA").Value
                TbEntregaItens.Fields("NR_QUANTIDADE_TRANSITO").Value = CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_TRANSITO").Value)
                TbEntregaItens.Fields("STATUS_ENTREGA_ITEM").Value = dgv_Pesquisa_Itens.Rows(i).Cells("colSTATUS_ENTREGA_ITEM").Value
                ' Items take the company and branch from the session values, while the header
                ' takes them from the grid row.
                TbEntregaItens.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                TbEntregaItens.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial

                TbEntregaItens.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                TbEntregaItens.Fields("CD_USUARIO_AT").Value = Variaveis.Codigo_Usuario

                ' A NULL delivered total is saved as 0, so later additions in the branch above
                ' start from a number.
                If TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value Is DBNull.Value Then
                    TbEntregaItens.Fields("NR_QUANTIDADE_ENTREGUE").Value = 0
                End If

                TbEntregaItens.Update()
                ' The item recordset is closed after each row, so the next pass takes the closed
                ' branch and opens a fresh query.
                TbEntregaItens.Close()
            Next

            TbEntrega.Close()

            Call Loading_Fim(False)

            Application.DoEvents()
        Catch ex As Exception
            ' The loading indicator is closed on both the success and the error path.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza Do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' CancelUpdate drops only pending edits. A header or earlier items already saved with
            ' Update stay saved.
            If TbEntrega.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntrega.CancelUpdate()
            If TbEntregaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbEntregaItens.CancelUpdate()
        End Try
    End Sub
#End Region

#Region "Eventos"
    Private Sub dgv_Pesquisa_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgv_Pesquisa.CellValidating
        ' FormattedValue is the text being typed, which is not committed to the cell yet, so it is
        ' passed as the header observation. Leaving any other column only reloads the items.
        If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "colOBS_ORCAMENTO" Then
            Call GravarEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, e.FormattedValue)
        Else
            Call BuscarItensEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, True, dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value)
        End If

    End Sub

    Private Sub dgv_Pesquisa_Itens_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa_Itens.CellEndEdit
        ' The amount to deliver is rewritten with four decimal places before it is read below.
        dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value = (CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value).ToString("N4"))

        Application.DoEvents()


        If dgv_Pesquisa_Itens.Columns.Item(dgv_Pesquisa_Itens.CurrentCell.ColumnIndex).Name = "colNR_QUANTIDADE_ENTREGAR" Then
            ' A positive amount is added to the item's delivered total. The cell is then reset to
            ' 0 so the same amount is not added again on the next edit.
            If CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value) > 0 Then
                Call GravarEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, quantidadeEntrega:=dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value, cdItem:=dgv_Pesquisa_Itens.CurrentRow.Cells("colCD_ITEM").Value)
            End If
            dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value = 0.0
        End If

        If dgv_Pesquisa_Itens.Columns.Item(dgv_Pesquisa_Itens.CurrentCell.ColumnIndex).Name = "colOBS_MATERIAL" Then
            If dgv_Pesquisa_Itens.CurrentRow.Cells("colOBS_MATERIAL").Value IsNot Nothing Then
                ' The edited observation is saved for this item only, and the items are reloaded.
                Call GravarEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, obsItem:=dgv_Pesquisa_Itens.CurrentRow.Cells("colOBS_MATERIAL").Value, cdItem:=dgv_Pesquisa_Itens.CurrentRow.Cells("colCD_ITEM").Value)
                Call BuscarItensEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, True, dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value)
            End If
        End If

        Application.DoEvents()
        ' The items are always reloaded. The form's statusEntrega value is then copied into the
        ' header row, the grid is recoloured, and a Tab keystroke moves on to the next cell.
        Call BuscarItensEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, True, dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value)
        dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value = statusEntrega
        ColorirGrid()
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            ' Any earlier error on the field is cleared before the new text is checked.
            Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
            Application.DoEvents()

            Dim arAux() As String
            ' Several branches can be entered with semicolons, and each numeric part is looked up
            ' on its own.
            arAux = ed_Filial.Text.Split(";")

            For Each auxArr In arAux
                If IsNumeric(auxArr) Then
                    Application.DoEvents()

                    Dim TbAux As New ADODB.Recordset
                    Dim Sql As String

                    With TbAux
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                        Sql = String.Format("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", auxArr, Variaveis.Codigo_Empresa)

                        Call Abrir_RecordSet((System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, 0, TbAux, Sql)
                        Sql = String.Empty

                        ' An unknown code shows an error and cancels validation, which keeps focus
                        ' in the field.
                        If TbAux.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True

                        ElseIf arAux.Count() > 1 Then
                            lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            If Not e.Cancel Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                        Else
                            lbl_Filial.Text = TbAux.Fields("DS_FILIAL").Value()
                            Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        TbAux.Close()

                        TbAux = Nothing
                    End With
                Else
                    ' A non-numeric part blanks the label even if an earlier part filled it, so
                    ' "1;" ends with an empty label.
                    lbl_Filial.Text = ""
                End If
            Next

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub EnviarParaCargaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviarParaCargaToolStripMenuItem.Click
        ' The status is set in the grid first because GravarEntrega copies the item status from
        ' the grid. With carga set, the load quantity becomes the remaining quantity.
        dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Disponível Montagem Carga"

        Application.DoEvents()

        Call GravarEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, cdItem:=dgv_Pesquisa_Itens.CurrentRow.Cells("colCD_ITEM").Value, carga:=True)
    End Sub

    Private Sub EnviarTodosParaCargaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviarTodosParaCargaToolStripMenuItem.Click
        ' Only rows with a remaining quantity above zero get the new status. GravarEntrega still
        ' runs with carga for every row, and each call rewrites all item rows.
        For i = 0 To dgv_Pesquisa_Itens.Rows.Count - 1
            If dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE_RESTANTE").Value > 0 Then
                dgv_Pesquisa_Itens.Rows(i).Cells("colSTATUS_ENTREGA_ITEM").Value = "Disponível Montagem Carga"
            End If

            Application.DoEvents()
            Call GravarEntrega(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value, cdItem:=dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value, carga:=True)
        Next
    End Sub

    Private Sub btnCarga_Click(sender As Object, e As EventArgs) Handles btnCarga.Click
        Dim frm As New frm_ControleEntregaMontagemCarga()

        ' The load-building form gets a reference to this form and shares its MDI parent.
        frm.frmControleEntrega = Me
        frm.MdiParent = Me.MdiParent

        frm.Show()
    End Sub

    Private Sub btnConferencia_Click(sender As Object, e As EventArgs) Handles btnConferencia.Click
        Dim frm As New frm_ControleEntregaConferencia()

        ' The checking form is set up the same way, with this form's MDI parent and a reference
        ' back to this form.
        frm.MdiParent = MdiParent
        frm.frmControleEntrega = Me
        frm.Show()
    End Sub

#End Region
End Class
