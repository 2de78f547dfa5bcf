' Loads a customer's history into the form's grids: account transfers, billing notes with their
' items, services and installments, and point-of-sale coupons. Each search method turns the filter
' boxes (entity code, semicolon-separated branch list, date range) into a SQL WHERE string. It
' runs that string through Set_Data_Pesquisa into a form-level DataSet and binds the result to a
' BindingSource, the shared nav_Bar and one grid. The transfer and billing searches also query a
' second time into a local DataSet to build a one-line total grid. The per-note loaders read the
' selected note's code from dgv_Faturamento.CurrentRow, so they depend on Notas_Faturamento having
' filled that grid first.
Imports System.Data.OleDb
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Win32
Imports dalroLor.Variaveis
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures

Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the branch box into an OR list. Each piece between semicolons is trimmed and kept only
    ''' if it parses as a Long, then written back from the parsed number, so " 007" becomes "7". For
    ''' example, "1; 3;x" gives "CD_FILIAL = 1 OR CD_FILIAL = 3". Callers wrap the result in
    ''' parentheses so the ORs stay inside the surrounding AND chain.
    ''' </summary>
    Private Function Get_Condicao_Filial() As String
        Dim Ls_Filiais As New List(Of String)
        For Each St_Filial As String In Split(txt_Filial.Text, ";")
            Dim Nr_Filial As Long
            If Long.TryParse(Trim(St_Filial), Nr_Filial) Then
                Ls_Filiais.Add(Nr_Filial.ToString())
            End If
        Next
        ' Callers only get here when the box is not blank, so input such as ";;" or letters
        ' returns a predicate that is always false. The search then finds nothing instead of
        ' silently dropping the branch filter.
        If Ls_Filiais.Count = 0 Then Return "1 = 0"
        Return "CD_FILIAL = " & String.Join(" OR CD_FILIAL = ", Ls_Filiais)
    End Function

    Private Sub Transferencias()
        Try
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transferências."
            Application.DoEvents()

            Dim Ts_Condicao As String
            ' Starting with a predicate that is always present lets every optional filter below be
            ' appended with a plain " AND".
            Ts_Condicao = "(CD_TRANSFERENCIA > 0)"
            ' The company restriction is added only when the user code is nonzero; with a zero
            ' user code, rows from every company are returned.
            If Codigo_Usuario <> 0 Then
                Ts_Condicao = Ts_Condicao + " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            ' Transfers match the entity against CD_ENTIDADE, while the billing and PDV searches
            ' use CD_CLIENTE.
            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If
            ' Only non-blank text triggers the branch filter; Get_Condicao_Filial then decides
            ' which pieces are numeric.
            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                ' The range is applied only when both dates parse. Both bounds are formatted
                ' as yyyy-MM-dd so the day/month order does not depend on the workstation locale.
                ' Both bounds are midnight, so a row with a time later on the final day falls
                ' outside BETWEEN.
                Ts_Condicao = Ts_Condicao & " AND (DT_TRANSFERENCIA BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset
            Dim St_Sql As String = ""

            Loading_Inicia(False)

            ' The DataSet is a form field reused by every search, so it is emptied first to keep
            ' rows from earlier searches from piling up.
            Ds_Transferencias.Clear()
            St_Sql = "SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_TRANSFERENCIA, NR_DOCUMENTO, NR_CHEQUE, DT_TRANSFERENCIA, VL_TRANSFERENCIA, DS_CONTA_CORRENTE_SAIDA, DS_CONTA_CORRENTE_ENTRADA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (" & Ts_Condicao & ")"
            ' The table name passed here must match the name used in the Tables(...) lookups
            ' below. Otherwise Tables returns Nothing, .TableName throws, and the Catch block
            ' reports the error.
            Set_Data_Pesquisa(St_Sql, Ds_Transferencias, "SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", 0)
            Bs_Transferencias.DataSource = Ds_Transferencias
            Bs_Transferencias.DataMember = Ds_Transferencias.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS").TableName
            ' nav_Bar is shared by all the loaders, so it always navigates whichever source was
            ' bound most recently.
            nav_Bar.BindingSource = Bs_Transferencias
            dgv_Tranferencias.DataSource = Bs_Transferencias

            Loading_Fim(False)

            Dim Dt_Dt As New OleDbDataAdapter(St_Sql, CnBanco.ConnectionString)
            Dim Ds_cta As New DataSet
            Dim Bs_cta As New BindingSource
            ' The same SQL is run again into a local DataSet so the total row added below never
            ' enters the data shown in dgv_Tranferencias.
            Set_Data_Pesquisa(St_Sql, Ds_cta, "SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", 0)
            Bs_cta.DataSource = Ds_cta
            Bs_cta.DataMember = Ds_cta.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS").TableName
            dgv_Total_Tranferencias.DataSource = Bs_cta

            ' Guards the sum: on an empty table Compute("Sum(...)") returns DBNull, and CDbl of
            ' DBNull would throw.
            If dgv_Total_Tranferencias.RowCount > 0 Then
                Dim Dt As DataTable = Ds_cta.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS")
                Dim _DataRow As DataRow = Dt.NewRow()
                ' The sum is computed before the new row is added, so the total is not counted in
                ' itself. Rows of 100.50 and 250 give 350.50; null amounts are skipped by Sum. The
                ' new row's other columns stay null.
                _DataRow("VL_TRANSFERENCIA") = CDbl(Ds_cta.Tables("SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS").Compute("Sum(VL_TRANSFERENCIA)", ""))
                Dt.Rows.Add(_DataRow)
                ' The grid is rebound straight to the table, so it now holds every detail row plus
                ' the total row at the end.
                dgv_Total_Tranferencias.DataSource = Dt
                ' A DataGridView will not hide the row that holds the current cell, so the
                ' selection is cleared before the loop hides rows.
                dgv_Total_Tranferencias.CurrentCell = Nothing
                ' Stopping at Count - 2 leaves the last row, the total, visible. With three detail
                ' rows plus the total, indexes 0 to 2 are hidden and index 3 stays.
                For Ii_Cont As Integer = 0 To dgv_Total_Tranferencias.Rows.Count - 2
                    dgv_Total_Tranferencias.Rows(Ii_Cont).Visible = False
                Next

                ' Scrolls so the only visible row, the total, is on screen.
                dgv_Total_Tranferencias.FirstDisplayedScrollingRowIndex = dgv_Total_Tranferencias.RowCount - 1

                St_Sql = String.Empty

            End If

            ' The status returns to ready whether or not rows were found.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The message carries the method name so an error report shows which search failed.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as Transferencias, but on billing notes. It filters by CD_CLIENTE and
    ''' emission date and totals VL_TOTAL.
    ''' </summary>
    Private Sub Notas_Faturamento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Faturamento."
            Application.DoEvents()

            Dim Ts_Condicao As String

            Ts_Condicao = ""
            ' Overwrites the empty string from the line above; the clause always starts from the
            ' CD_LANCAMENTO predicate.
            Ts_Condicao = "(CD_LANCAMENTO > 0)"
            If Codigo_Usuario <> 0 Then
                Ts_Condicao = Ts_Condicao + " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If

            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If

            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Ts_Condicao = Ts_Condicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset
            Dim St_Sql As String = ""

            Loading_Inicia(False)

            Ds_NotasFaturamento.Clear()
            St_Sql = "SELECT CD_EMPRESA, CD_FILIAL, CD_LANCAMENTO, NR_DOCUMENTO, DT_EMISSAO, DT_EMISSAO_PEDIDO, DT_ENTREGA_PEDIDO, DS_STATUS, VL_TOTAL, DS_CARTEIRA, DS_FORMA_PAGAMENTO,NR_NUMERO_NFSE FROM DBO.SEL_NOTAS_FATURAMENTO_HISTORICO WHERE (" & Ts_Condicao & ")"
            Set_Data_Pesquisa(St_Sql, Ds_NotasFaturamento, "SEL_NOTAS_FATURAMENTO_HISTORICO", 0)
            Bs_NotasFaturamento.DataSource = Ds_NotasFaturamento
            Bs_NotasFaturamento.DataMember = Ds_NotasFaturamento.Tables("SEL_NOTAS_FATURAMENTO_HISTORICO").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento
            dgv_Faturamento.DataSource = Bs_NotasFaturamento

            Loading_Fim(False)

            Dim Dt_Dt As New OleDbDataAdapter(St_Sql, CnBanco.ConnectionString)
            Dim Ds_cta As New DataSet
            Dim Bs_cta As New BindingSource
            Set_Data_Pesquisa(St_Sql, Ds_cta, "SEL_NOTAS_FATURAMENTO_HISTORICO", 0)
            Bs_cta.DataSource = Ds_cta
            Bs_cta.DataMember = Ds_cta.Tables("SEL_NOTAS_FATURAMENTO_HISTORICO").TableName
            dgv_Total_Faturamento.DataSource = Bs_cta

            ' Same total-row technique as the transfer search, applied to VL_TOTAL.
            If dgv_Total_Faturamento.RowCount > 0 Then
                Dim Dt As DataTable = Ds_cta.Tables("SEL_NOTAS_FATURAMENTO_HISTORICO")
                Dim _DataRow As DataRow = Dt.NewRow()
                _DataRow("VL_TOTAL") = CDbl(Ds_cta.Tables("SEL_NOTAS_FATURAMENTO_HISTORICO").Compute("Sum(VL_TOTAL)", ""))
                Dt.Rows.Add(_DataRow)
                dgv_Total_Faturamento.DataSource = Dt
                dgv_Total_Faturamento.CurrentCell = Nothing
                For Ii_Cont As Integer = 0 To dgv_Total_Faturamento.Rows.Count - 2
                    dgv_Total_Faturamento.Rows(Ii_Cont).Visible = False
                Next

                dgv_Total_Faturamento.FirstDisplayedScrollingRowIndex = dgv_Total_Faturamento.RowCount - 1

                ' The detail load is nested inside the total block, so it runs only when both the
                ' total grid and the main grid have rows.
                If dgv_Faturamento.RowCount > 0 Then
                    Get_Detalhes_Faturamento()
                End If

                St_Sql = String.Empty

            End If

            ' This is inside the Try, so an exception leaves the status on the "Aguarde..." text
            ' and the error goes to Trata_Erros.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the products of the note selected in dgv_Faturamento. The early exit prevents reading
    ''' CurrentRow when the grid is empty.
    ''' </summary>
    Private Sub Notas_Faturamento_Principal_Itens()
        Try
            If dgv_Faturamento.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Notas de Venda."
            Application.DoEvents()

            Dim Ts_Condicao As String

            Ts_Condicao = ""
            Ts_Condicao = "(CD_LANCAMENTO > 0)"
            ' The note code comes from the grid column named CD_LANCAMENTO_FATURAMENTO. The
            ' equality narrows the query to a single note; the "> 0" predicate only serves as the
            ' base for the ANDs.
            Ts_Condicao = Ts_Condicao & " AND (CD_LANCAMENTO = " & dgv_Faturamento.CurrentRow.Cells("CD_LANCAMENTO_FATURAMENTO").Value & ")"

            ' The filter boxes are read again on every call, so editing them after a search can
            ' hide the items of a note that was listed under the earlier filters.
            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Ts_Condicao = Ts_Condicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset

            Ds_NotasFaturamento_Principal_Itens.Clear()
            ' Each item's discount is VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO, and VL_TOTAL is
            ' returned net of it. A total of 100 with discounts of 5 and 2.5 shows VL_DESCONTO 7.5
            ' and VL_TOTAL 92.5. In SQL, a NULL in either discount makes both computed columns
            ' NULL.
            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, CD_MATERIAL, CD_IDENTIFICACAO, DS_INFO_ADICIONAL_NFE, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO) AS VL_DESCONTO, VL_TOTAL - (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO) AS VL_TOTAL FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (" & Ts_Condicao & ")", Ds_NotasFaturamento_Principal_Itens, "SEL_NOTAS_FATURAMENTO_ITENS", 0)
            Bs_NotasFaturamento_Principal_Itens.DataSource = Ds_NotasFaturamento_Principal_Itens
            Bs_NotasFaturamento_Principal_Itens.DataMember = Ds_NotasFaturamento_Principal_Itens.Tables("SEL_NOTAS_FATURAMENTO_ITENS").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento_Principal_Itens
            dgv_Faturamento_Principal_Itens.DataSource = Bs_NotasFaturamento_Principal_Itens

            Dim St_Sql As String
            St_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the item loader, but for the selected note's services. The view's VL_TOTAL is
    ''' shown as returned, with no discount columns.
    ''' </summary>
    Private Sub Notas_Faturamento_Principal_Servicos()
        Try
            If dgv_Faturamento.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços Notas de Venda."
            Application.DoEvents()

            Dim Ts_Condicao As String

            Ts_Condicao = ""
            Ts_Condicao = "(CD_LANCAMENTO > 0)"
            Ts_Condicao = Ts_Condicao & " AND (CD_LANCAMENTO = " & dgv_Faturamento.CurrentRow.Cells("CD_LANCAMENTO_FATURAMENTO").Value & ")"

            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Ts_Condicao = Ts_Condicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset

            Ds_NotasFaturamento_Principal_Servico.Clear()
            ' The table name must match the Tables lookup on the next line for the DataMember to
            ' resolve.
            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE (" & Ts_Condicao & ")", Ds_NotasFaturamento_Principal_Servico, "SEL_NOTAS_FATURAMENTO_SERVICOS", 0)
            Bs_NotasFaturamento_Principal_Servico.DataSource = Ds_NotasFaturamento_Principal_Servico
            Bs_NotasFaturamento_Principal_Servico.DataMember = Ds_NotasFaturamento_Principal_Servico.Tables("SEL_NOTAS_FATURAMENTO_SERVICOS").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento_Principal_Servico
            dgv_Faturamento_Principal_Servico.DataSource = Bs_NotasFaturamento_Principal_Servico

            Dim St_Sql As String
            St_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Installments are matched only by the selected note's code. Unlike items and services, the
    ''' entity, branch and date filters are not applied here.
    ''' </summary>
    Private Sub Notas_Faturamento_Parcelas()
        Try
            If dgv_Faturamento.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Financeiro Notas de Venda."
            Application.DoEvents()

            Dim Ts_Condicao As String

            Ts_Condicao = ""
            Ts_Condicao = "(CD_LANCAMENTO > 0)"
            Ts_Condicao = Ts_Condicao & " AND (CD_LANCAMENTO = " & dgv_Faturamento.CurrentRow.Cells("CD_LANCAMENTO_FATURAMENTO").Value & ")"

            Dim St_Rs As New Recordset

            Ds_NotasFaturamento_Principal_Parcela.Clear()
            ' Each returned row is one installment with its due date, number and value.
            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA FROM DBO.SEL_NOTAS_FATURAMENTO_PARCELAS WHERE (" & Ts_Condicao & ")", Ds_NotasFaturamento_Principal_Parcela, "SEL_NOTAS_FATURAMENTO_PARCELAS", 0)
            Bs_NotasFaturamento_Principal_Parcela.DataSource = Ds_NotasFaturamento_Principal_Parcela
            Bs_NotasFaturamento_Principal_Parcela.DataMember = Ds_NotasFaturamento_Principal_Parcela.Tables("SEL_NOTAS_FATURAMENTO_PARCELAS").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento_Principal_Parcela
            dgv_Faturamento_Principal_Parcela.DataSource = Bs_NotasFaturamento_Principal_Parcela

            Dim St_Sql As String
            St_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the per-note loaders, this lists items of every note that passes the filters, without
    ''' reading the grid selection. No CD_EMPRESA condition is added here.
    ''' </summary>
    Private Sub Notas_Faturamento_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Notas de Venda."
            Application.DoEvents()

            Dim Ts_Condicao As String

            Ts_Condicao = ""
            Ts_Condicao = "(CD_LANCAMENTO > 0)"
            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Ts_Condicao = Ts_Condicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset

            Ds_NotasFaturamento_Itens.Clear()
            ' DT_EMISSAO is selected so each item row carries its note's emission date, the same
            ' column the date filter uses.
            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_INFO_ADICIONAL_NFE, DT_EMISSAO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE (" & Ts_Condicao & ")", Ds_NotasFaturamento_Itens, "SEL_NOTAS_FATURAMENTO_ITENS", 0)
            Bs_NotasFaturamento_Itens.DataSource = Ds_NotasFaturamento_Itens
            Bs_NotasFaturamento_Itens.DataMember = Ds_NotasFaturamento_Itens.Tables("SEL_NOTAS_FATURAMENTO_ITENS").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento_Itens
            dgv_Faturamento_Produtos.DataSource = Bs_NotasFaturamento_Itens

            Dim St_Sql As String
            St_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the services of every note that passes the filters, with the same filter rules as
    ''' Notas_Faturamento_Itens.
    ''' </summary>
    Private Sub Notas_Faturamento_Servicos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços Notas de Venda."
            Application.DoEvents()

            Dim Ts_Condicao As String

            Ts_Condicao = ""
            Ts_Condicao = "(CD_LANCAMENTO > 0)"
            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Ts_Condicao = Ts_Condicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset

            Ds_NotasFaturamento_Servicos.Clear()
            ' The emission date is returned twice, the second time as
            ' DT_EMISSAO_LANCAMENTO_SERVICOS, so a grid column can bind under either name.
            Set_Data_Pesquisa("SELECT CD_LANCAMENTO, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_EMISSAO,  DT_EMISSAO AS DT_EMISSAO_LANCAMENTO_SERVICOS FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE (" & Ts_Condicao & ")", Ds_NotasFaturamento_Servicos, "SEL_NOTAS_FATURAMENTO_SERVICOS", 0)
            Bs_NotasFaturamento_Servicos.DataSource = Ds_NotasFaturamento_Servicos
            Bs_NotasFaturamento_Servicos.DataMember = Ds_NotasFaturamento_Servicos.Tables("SEL_NOTAS_FATURAMENTO_SERVICOS").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento_Servicos
            dgv_Faturamento_Servicos.DataSource = Bs_NotasFaturamento_Servicos

            Dim St_Sql As String
            St_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Searches fiscal coupons with the same filter pattern. The date range applies to
    ''' DT_LANCAMENTO, which the SELECT renames to DT_EMISSAO for display.
    ''' </summary>
    Private Sub PDV()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cupom Fiscal."
            Application.DoEvents()

            Dim Ts_Condicao As String

            ' CD_PDV > 0 is the base predicate, playing the same role as the code checks in the
            ' other searches.
            Ts_Condicao = "(CD_PDV > 0)"
            If Codigo_Usuario <> 0 Then
                Ts_Condicao = Ts_Condicao + " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) = True Then
                Ts_Condicao = Ts_Condicao + " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Ts_Condicao = Ts_Condicao & " AND (" & Get_Condicao_Filial() & ")"
            End If
            If IsDate(txt_DtInicial.Text) = True AndAlso IsDate(txt_DtFinal.Text) = True Then
                Ts_Condicao = Ts_Condicao & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
            End If

            Dim St_Rs As New Recordset

            Loading_Inicia(False)

            Ds_PDV.Clear()
            ' Because of the DT_EMISSAO alias, the date column name seen by the grid differs from
            ' the column filtered in the WHERE clause.
            Set_Data_Pesquisa("SELECT CD_PDV, CD_FILIAL, CD_EMPRESA, DT_LANCAMENTO AS DT_EMISSAO, DS_STATUS, DS_FORMA_PAGAMENTO, DS_CARTEIRA, NR_SERIE, NR_CUPOM_FISCAL, VL_TOTAL_CUPOM FROM DBO.SEL_PDV WHERE (" & Ts_Condicao & ")", Ds_PDV, "SEL_PDV", 0)
            Bs_PDV.DataSource = Ds_PDV
            Bs_PDV.DataMember = Ds_PDV.Tables("SEL_PDV").TableName
            nav_Bar.BindingSource = Bs_PDV
            dgv_PDV.DataSource = Bs_PDV

            Loading_Fim(False)

            ' Coupon details are requested only when the search found rows, so the coupon grid's
            ' current row exists when Get_Detalhes_PDV_Cupom runs.
            If dgv_PDV.RowCount > 0 Then
                Get_Detalhes_PDV_Cupom()
            End If

            Dim St_Sql As String
            St_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors from building the clause, querying or binding all end here, and the status
            ' text is left unchanged.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
