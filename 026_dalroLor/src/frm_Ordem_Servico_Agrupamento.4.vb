' Loads service orders that match the form's filter fields into a per-user temporary table, shows
' them in the main grid, and fills two detail grids with the items and services of the orders
' ticked for grouping. Carrega_Grid builds two WHERE clauses: Filtro_SQL picks rows from the view
' to copy into the temporary table when X_Inserir is true, and Filtro_Principal reads rows back
' from that table, limited to the current user. Pesquisar_Itens and Pesquisar_Servicos build their
' order-code filter from the rows already bound to dgv_OS, so Carrega_Grid must have run first.
' Formata_Campos rewrites the value boxes and total labels before and after each load. The status
' bar of frm_Principal reports each step, and Application.DoEvents lets it repaint while the work
' runs.
Imports System.Data.OleDb

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the order list. When X_Inserir is true, the user's rows in the temporary table are
    ''' deleted and copied again from the view; when it is false, only the read-back runs, so the
    ''' rows already stored are reused. A non-blank Filtro_OS_Agrupada replaces every form-field
    ''' filter with the caller's clause.
    ''' </summary>
    Private Sub Carrega_Grid(X_Inserir As Boolean, Optional Filtro_OS_Agrupada As String = "")

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Filtros."
            Application.DoEvents()

            ' Runs before any filter is read, so value boxes that are blank or non-numeric already
            ' hold a formatted zero and the CDbl calls below do not fail on empty text.
            Formata_Campos()

            Dim SQL As String = ""
            Dim Filtro_SQL As String = ""
            Dim Filtro_Principal As String = ""
            ' Loaded once here and appended only to Filtro_SQL at the end, so it limits what is
            ' copied into the temporary table but not what is read back from it.
            Dim Filtro__Status_Situacao_Permitido As String = Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()


            ' Conditions added to both filters narrow both the copy and the read-back. Conditions
            ' added only to Filtro_SQL (situation, status, grouping status) act only when
            ' X_Inserir is true; with X_Inserir false they do not change what is shown.
            If Trim(Filtro_OS_Agrupada) = "" Then

                Filtro_SQL = "(CD_ORDEM > 0) AND (VL_TOTAL > 0) AND (CD_CLIENTE IS NOT NULL)"
                Filtro_Principal = "(CD_ORDEM > 0) AND (VL_TOTAL > 0) AND (CD_CLIENTE IS NOT NULL)"

                ' The date range applies only when both the start and the end date parse.
                If IsDate(txt_DtInicial_Emissao.Text) AndAlso IsDate(txt_DtFinal_Emissao.Text) Then
                    ' Dates are sent as yyyy-MM-dd with CONVERT style 102, so the server reads
                    ' them the same way whatever the client's date format. BETWEEN includes both
                    ' end dates.
                    Filtro_SQL = Filtro_SQL & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                    Filtro_Principal = Filtro_Principal & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                End If

                ' The value range applies only when the upper bound is positive, so a zero upper
                ' bound turns the value filter off. CDbl turns "1.234,50" into 1234.5, which a
                ' comma-decimal locale prints as "1234,5", and Replace then makes it "1234.5" for
                ' SQL.
                If CDbl(txt_VlFinal.Text) > 0 Then
                    Filtro_SQL = Filtro_SQL & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                    Filtro_Principal = Filtro_Principal & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If

                ' Each code filter applies only when its box parses as a number, so leaving the
                ' box empty turns that filter off.
                If IsNumeric(txt_Filial.Text) Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
                    Filtro_Principal = Filtro_Principal & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
                End If

                If IsNumeric(txt_Entidade.Text) Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
                    Filtro_Principal = Filtro_Principal & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
                End If

                If IsNumeric(txt_Carteira.Text) Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_CARTEIRA = " & txt_Carteira.Text & ")"
                    Filtro_Principal = Filtro_Principal & " AND (CD_CARTEIRA = " & txt_Carteira.Text & ")"
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
                    Filtro_Principal = Filtro_Principal & " AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
                End If

                ' The situation and status codes narrow only Filtro_SQL, so they take effect only
                ' when rows are copied.
                If IsNumeric(txt_Status_Situacao.Text) Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_STATUS_SITUACAO = " & txt_Status_Situacao.Text & ")"
                End If
                If IsNumeric(txt_Status.Text) Then
                    Filtro_SQL = Filtro_SQL & " AND (CD_STATUS = " & txt_Status.Text & ")"
                End If

                If Trim(txt_Cliente_Digitado.Text) <> "" Then
                    ' The name is matched as a substring anywhere in DS_CLIENTE. Doubling single
                    ' quotes keeps a name that contains an apostrophe from ending the SQL literal
                    ' early.
                    Filtro_SQL = Filtro_SQL & " AND (DS_CLIENTE LIKE '%" & Replace(txt_Cliente_Digitado.Text, "'", "''") & "%')"
                    Filtro_Principal = Filtro_Principal & " AND (DS_CLIENTE LIKE '%" & Replace(txt_Cliente_Digitado.Text, "'", "''") & "%')"
                End If

                ' When the box is unchecked, orders whose status is the one flagged X_AGRUPAMENTO
                ' = 1 in TBL_STATUS are left out of the copy. If the lookup does not return a
                ' number, no exclusion is added.
                If Not chb_Exibir_OS_Agrupadas.Checked Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
                    Application.DoEvents()
                    Dim X_Codigo_Status_Agrupamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS", "X_AGRUPAMENTO = 1", "", "")
                    If IsNumeric(X_Codigo_Status_Agrupamento) Then
                        Filtro_SQL = Filtro_SQL & " AND (CD_STATUS <> " & X_Codigo_Status_Agrupamento & ")"
                    End If
                End If

            Else
                ' Filtro_SQL is still empty at this point, so both filters become exactly the
                ' caller's clause, and the permitted-situation clause is still appended to
                ' Filtro_SQL below.
                Filtro_SQL = Filtro_SQL + Filtro_OS_Agrupada
                Filtro_Principal = Filtro_OS_Agrupada
            End If
            ' The clause is joined with a leading AND. That works because Filtro_SQL is never
            ' empty here: a blank or whitespace-only Filtro_OS_Agrupada takes the first branch,
            ' which sets the base conditions.
            If Trim(Filtro__Status_Situacao_Permitido) <> "" Then
                Filtro_SQL &= " AND " & Filtro__Status_Situacao_Permitido
            End If

            Procedures.Loading_Inicia(False)

            If X_Inserir Then
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Deleting only rows with the current CD_USUARIO replaces this user's working set
                ' without touching rows that other users have stored.
                CnBanco.Execute("DELETE FROM DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO WHERE CD_USUARIO = " & Codigo_Usuario)
                frm_Principal.st_Status.Text = "Aguarde... Gerando Títulos."
                Application.DoEvents()
                ' Each copied row is tagged with the current user code. VL_TOTAL is stored net of
                ' both discounts: for example, a total of 500 with a discount of 20 and an item
                ' discount of 30 is stored as 450. The VL_TOTAL tests in Filtro_SQL therefore see
                ' the gross view value, while Filtro_Principal and the grand total see the stored
                ' net value.
                CnBanco.Execute("INSERT INTO DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO (" &
                                "CD_ORDEM, " &
                                "CD_USUARIO, " &
                                "CD_ORDEM_AGRUPADA, " &
                                "CD_FILIAL, " &
                                "CD_CARTEIRA, " &
                                "DS_CARTEIRA, " &
                                "CD_FORMA_PAGAMENTO, " &
                                "DS_FORMA_PAGAMENTO, " &
                                "DT_EMISSAO, " &
                                "CD_CLIENTE, " &
                                "DS_CLIENTE, " &
                                "CD_VENDEDOR, " &
                                "DS_VENDEDOR, " &
                                "CD_EQUIPAMENTO, " &
                                "DS_EQUIPAMENTO, " &
                                "VL_DESCONTO, " &
                                "VL_DESCONTO_ITEM, " &
                                "VL_PRODUTOS, " &
                                "VL_SERVICOS, " &
                                "VL_TOTAL, " &
                                "DS_STATUS, " &
                                "DS_STATUS_SITUACAO, " &
                                "CD_VENDEDOR_INDICADOR, " &
                                "CD_TIPO_ATENDIMENTO)" &
                               "SELECT " &
                                "CD_ORDEM, " &
                                Codigo_Usuario & ", " &
                                "CD_ORDEM_AGRUPADA, " &
                                "CD_FILIAL, " &
                                "CD_CARTEIRA, " &
                                "DS_CARTEIRA, " &
                                "CD_FORMA_PAGAMENTO, " &
                                "DS_FORMA_PAGAMENTO, " &
                                "DT_EMISSAO, " &
                                "CD_CLIENTE, " &
                                "DS_CLIENTE, " &
                                "CD_VENDEDOR, " &
                                "DS_VENDEDOR, " &
                                "CD_EQUIPAMENTO, " &
                                "DS_EQUIPAMENTO, " &
                                "VL_DESCONTO, " &
                                "VL_DESCONTO_ITEM, " &
                                "VL_PRODUTOS, " &
                                "VL_SERVICOS, " &
                                "VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), " &
                                "DS_STATUS, " &
                                "DS_STATUS_SITUACAO, " &
                                "CD_VENDEDOR_INDICADOR, " &
                                "CD_TIPO_ATENDIMENTO FROM DBO.SEL_ORDEM_SERVICO WHERE (" & Filtro_SQL & ")")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos."
            Application.DoEvents()

            ' Fill adds rows to an existing table, so clearing first keeps a reload from piling
            ' new rows on top of the previous result.
            Ds_Titulos.Clear()

            ' Rows are sorted by customer code, so each customer's orders appear next to each
            ' other in the grid.
            SQL = "SELECT * FROM DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO WHERE (" & Filtro_Principal & ") AND (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_CLIENTE"

            ' The adapter is kept in a form field because Pesquisar_Itens and Pesquisar_Servicos
            ' build an OleDbCommandBuilder from it.
            Dt_Adapter = New OleDbDataAdapter(SQL, CnBanco.ConnectionString)
            ' The DataTable name given here is the key used by DataMember and Compute below; the
            ' names must match exactly.
            Dt_Adapter.Fill(Ds_Titulos, "DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO")

            ' The navigator and the grid share one BindingSource, so both track the same current
            ' row, which the detail searches read through dgv_OS.CurrentRow.
            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO").TableName
            nav_Bar.BindingSource = Bs_Titulos
            dgv_OS.DataSource = Bs_Titulos

            If dgv_OS.RowCount > 0 Then

                ' Compute sums the net totals; for example, rows of 450 and 300 show 750 in
                ' Standard format. This runs only when rows exist, because Sum over an empty table
                ' returns DBNull, which CDbl cannot convert.
                lbl_VlTotal_Geral.Text = Format(CDbl(Ds_Titulos.Tables("DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO").Compute("Sum(VL_TOTAL)", "")), "Standard")

                Formata_Campos()
                Verifica_Itens()

            Else
                lbl_VlTotal_Geral.Text = Format(0, "Standard")
            End If

            Procedures.Loading_Fim(False)
            SQL = String.Empty
            Filtro_SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the item grid for every order ticked in X_AGRUPAR or, when none is ticked, for the
    ''' current order only. An empty order grid produces CD_ORDEM = 0, a code the order list never
    ''' contains because Carrega_Grid requires CD_ORDEM &gt; 0.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            Dim Filtro_Itens As String
            Dim Ds_Itens As New DataSet
            Dim Bs_Itens = New BindingSource

            If dgv_OS.RowCount <= 0 Then
                Filtro_Itens = "(CD_ORDEM = 0)"
            Else

                ' Commits a checkbox edit still in progress, so an X_AGRUPAR tick that was just
                ' clicked is seen by the loop below.
                dgv_OS.EndEdit()
                Dim Cb_Titulos As OleDbCommandBuilder = New OleDbCommandBuilder(Dt_Adapter)
                Dim Ds_AlteracoesTabela As DataTable = Ds_Titulos.Tables(0).GetChanges()
                Dim X_Pesquisar_Todos As Boolean = False

                Filtro_Itens = "CD_ORDEM IN("
                For X = 0 To dgv_OS.RowCount - 1
                    ' AndAlso stops at the DBNull test, so the comparison with True is never run
                    ' on a null cell.
                    If Not IsDBNull(dgv_OS.Rows(X).Cells("X_AGRUPAR").Value) AndAlso dgv_OS.Rows(X).Cells("X_AGRUPAR").Value = True Then
                        ' Builds text such as "CD_ORDEM IN(12,15,18," and the trailing comma is
                        ' cut off below to give "CD_ORDEM IN(12,15,18)".
                        Filtro_Itens = Filtro_Itens & dgv_OS.Rows(X).Cells("CD_ORDEM").Value & ","
                        X_Pesquisar_Todos = True
                    End If
                Next

                If Not X_Pesquisar_Todos Then
                    Filtro_Itens = "(CD_ORDEM = " & dgv_OS.CurrentRow.Cells("CD_ORDEM").Value & ")"
                Else
                    Filtro_Itens = Mid(Filtro_Itens, 1, Len(Filtro_Itens) - 1) & ")"
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' VL_LIQUIDO is worked out per item as total minus discount; for example, 100 minus 10
            ' gives 90, and these values are summed into lbl_VlTotal_Itens.
            Dim SQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (" & Filtro_Itens & ") ORDER BY CD_ORDEM"

            ' The table name passed here must match the one read back in the DataMember and
            ' Compute calls below.
            Set_Data_Pesquisa(SQL, Ds_Itens, "DBO.TBL_ORDEM_SERVICO_ITENS", 0)

            Bs_Itens.DataSource = Ds_Itens
            Bs_Itens.DataMember = Ds_Itens.Tables("DBO.TBL_ORDEM_SERVICO_ITENS").TableName
            Me.dgv_Pesquisa_Itens.DataSource = Bs_Itens

            ' The sums are computed only when the grid has rows, since Sum over an empty table
            ' yields DBNull and CDbl would throw.
            If dgv_Pesquisa_Itens.RowCount > 0 Then
                lbl_VlTotal_Itens.Text = Format(CDbl(Ds_Itens.Tables("DBO.TBL_ORDEM_SERVICO_ITENS").Compute("Sum(VL_LIQUIDO)", "")), "Standard")
                lbl_NrQtde_Itens.Text = Format(CDbl(Ds_Itens.Tables("DBO.TBL_ORDEM_SERVICO_ITENS").Compute("Sum(NR_QUANTIDADE)", "")), "Standard")
                Formata_Campos()
            Else
                lbl_VlTotal_Itens.Text = Format(0, "Standard")
                lbl_NrQtde_Itens.Text = Format(0, "Standard")
            End If

            Filtro_Itens = String.Empty
            SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same selection rules as Pesquisar_Itens, with ticked orders, the current order, or
    ''' CD_ORDEM = 0, against the services table. There is no discount column, and the value label
    ''' sums VL_TOTAL directly.
    ''' </summary>
    Private Sub Pesquisar_Servicos()
        Try
            Dim Filtro_Servicos As String
            Dim Ds_Servicos As New DataSet
            Dim Bs_Servicos = New BindingSource

            If dgv_OS.RowCount <= 0 Then
                Filtro_Servicos = "(CD_ORDEM = 0)"
            Else
                dgv_OS.EndEdit()
                Dim Cb_Titulos As OleDbCommandBuilder = New OleDbCommandBuilder(Dt_Adapter)
                Dim Ds_AlteracoesTabela As DataTable = Ds_Titulos.Tables(0).GetChanges()
                Dim X_Pesquisar_Todos As Boolean = False

                Filtro_Servicos = "CD_ORDEM IN("
                For X = 0 To dgv_OS.RowCount - 1
                    If Not IsDBNull(dgv_OS.Rows(X).Cells("X_AGRUPAR").Value) AndAlso dgv_OS.Rows(X).Cells("X_AGRUPAR").Value = True Then
                        Filtro_Servicos = Filtro_Servicos & dgv_OS.Rows(X).Cells("CD_ORDEM").Value & ","
                        X_Pesquisar_Todos = True
                    End If
                Next


                If Not X_Pesquisar_Todos Then
                    Filtro_Servicos = "(CD_ORDEM = " & dgv_OS.CurrentRow.Cells("CD_ORDEM").Value & ")"
                Else
                    Filtro_Servicos = Mid(Filtro_Servicos, 1, Len(Filtro_Servicos) - 1) & ")"
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços."
            Application.DoEvents()

            ' DS_UNIDADE is the constant 'UN' on every service row, whatever the service.
            Dim SQL = "SELECT CD_ORDEM, CD_SERVICO, DS_SERVICO, 'UN' AS DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE (" & Filtro_Servicos & ")"

            Set_Data_Pesquisa(SQL, Ds_Servicos, "DBO.TBL_ORDEM_SERVICO_SERVICOS", 0)

            Bs_Servicos.DataSource = Ds_Servicos
            Bs_Servicos.DataMember = Ds_Servicos.Tables("DBO.TBL_ORDEM_SERVICO_SERVICOS").TableName
            Me.dgv_Pesquisa_Servico.DataSource = Bs_Servicos

            If dgv_Pesquisa_Servico.RowCount > 0 Then
                lbl_VlTotal_Servicos.Text = Format(CDbl(Ds_Servicos.Tables("DBO.TBL_ORDEM_SERVICO_SERVICOS").Compute("Sum(VL_TOTAL)", "")), "Standard")
                lbl_NrQtde_Servicos.Text = Format(CDbl(Ds_Servicos.Tables("DBO.TBL_ORDEM_SERVICO_SERVICOS").Compute("Sum(NR_QUANTIDADE)", "")), "Standard")
                Formata_Campos()
            Else
                lbl_VlTotal_Servicos.Text = Format(0, "Standard")
                lbl_NrQtde_Servicos.Text = Format(0, "Standard")
            End If

            Filtro_Servicos = String.Empty
            SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Columns are looked up by their grid names. The item and service grids use suffixed names
    ''' such as NR_QUANTIDADE_ITEM, not the query's field names. If a name is missing, the lookup
    ''' throws and jumps to the handler, so the alignments after it are not applied.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_OS.Columns("CD_ORDEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_OS.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_OS.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_OS.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_OS.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_OS.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_OS.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_OS.Columns("DS_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_OS.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_OS.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_OS.Columns("VL_DESCONTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, later bindings fill only the columns already defined
            ' on the grid instead of adding one column for each query field.
            dgv_OS.AutoGenerateColumns = False
            'Itens
            dgv_Pesquisa_Itens.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Itens.Columns("CD_MATERIAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.Columns("VL_UNITARIO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.Columns("VL_TOTAL_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Itens.AutoGenerateColumns = False
            'Serviços
            dgv_Pesquisa_Servico.Columns("CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa_Servico.Columns("NR_QUANTIDADE_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Servico.Columns("VL_UNITARIO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa_Servico.Columns("VL_TOTAL_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight


            dgv_Pesquisa_Servico.AutoGenerateColumns = False

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric value box or total label is reset to 0, and then every one is rewritten in
    ''' the Standard number style. Carrega_Grid calls this both before reading the filters and after
    ''' binding, so each box holds numeric text when CDbl reads it.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Zero-filling comes first so that every field holds numeric text before the Format
            ' calls below rewrite it.
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0
            If Not IsNumeric(lbl_VlTotal_Geral.Text) Then lbl_VlTotal_Geral.Text = 0
            'Itens
            If Not IsNumeric(lbl_VlTotal_Itens.Text) Then lbl_VlTotal_Itens.Text = 0
            If Not IsNumeric(lbl_NrQtde_Itens.Text) Then lbl_NrQtde_Itens.Text = 0
            'Serviços
            If Not IsNumeric(lbl_VlTotal_Servicos.Text) Then lbl_VlTotal_Servicos.Text = 0
            'Serviços
            If Not IsNumeric(lbl_NrQtde_Servicos.Text) Then lbl_NrQtde_Servicos.Text = 0

            lbl_VlTotal_Itens.Text = Format(lbl_VlTotal_Itens.Text, "Standard")
            lbl_NrQtde_Itens.Text = Format(lbl_NrQtde_Itens.Text, "Standard")
            lbl_VlTotal_Servicos.Text = Format(lbl_VlTotal_Servicos.Text, "Standard")
            lbl_NrQtde_Servicos.Text = Format(lbl_NrQtde_Servicos.Text, "Standard")

            lbl_VlTotal_Geral.Text = Format(lbl_VlTotal_Geral.Text, "Standard")
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
