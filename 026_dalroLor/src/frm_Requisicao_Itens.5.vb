' Loads the company, branch and user settings used when entering requisition items, formats the
' entry and total fields to the configured decimal places, fills the item grid, renumbers the
' stored items, and releases shared recordsets when the form closes. Each settings query opens a
' client-side ADODB recordset on the shared connection CnBanco through Abrir_RecordSet, copies
' values into shared variables and closes it. Formata_Campos and the grid column formats read the
' decimal counts that Carrega_Configuracoes_Filial stores, so branch settings should be loaded
' first for the chosen precision to apply. Each routine catches its own exceptions and passes them
' to Trata_Erros with the method name appended, without rethrowing.
Imports ADODB

Partial Public Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"
#End Region

#Region "Procedimentos"
    ''' <summary>
    ''' Reads the lot-control and warehouse-control flags for company Codigo_Empresa and stores them
    ''' as 1 or 0 in Usa_Controle_por_Lote and Usa_Controle_por_Almoxarifado; when no company row
    ''' matches, both keep whatever values they held before.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Me.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            ' DoEvents lets the status text repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()

            Dim TbConfig As Recordset = New ADODB.Recordset
            Dim myConfig As String = ""

            With TbConfig
                .ActiveConnection = CnBanco
                ' A client-side cursor gives an accurate RecordCount, which the checks below rely
                ' on to tell whether a row came back.
                .CursorLocation = CursorLocationEnum.adUseClient

                myConfig = "SELECT X_VLCUSTO_REQUISICAO, X_USA_CONTROLE_ALMOXARIFADO, X_USA_CONTROLE_LOTES FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfig, myConfig)
                myConfig = String.Empty

                If .RecordCount > 0 Then
                    If .Fields("X_USA_CONTROLE_LOTES").Value = True Then
                        Usa_Controle_por_Lote = 1
                    Else
                        Usa_Controle_por_Lote = 0
                    End If

                    If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                        Usa_Controle_por_Almoxarifado = 1
                    Else
                        Usa_Controle_por_Almoxarifado = 0
                    End If
                End If

                .Close()
            End With

            TbConfig = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch's decimal places for quantities and unit values, applies them to the grid's
    ''' number formats, and loads the default warehouse code and description.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            Me.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            Dim TbConfig As Recordset = New ADODB.Recordset
            Dim myConfig As String = ""

            With TbConfig
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The branch number is taken from frm_Requisicao's filial field through Val and
                ' CLng, so "12abc" becomes 12 and empty or non-numeric text becomes 0.
                myConfig = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & CLng(Val(frm_Requisicao.ed_Filial.Text)) & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfig, myConfig)
                myConfig = String.Empty

                ' With a row present but a non-numeric decimal field, the earlier value of that
                ' count is kept; only when no row exists are both counts reset to 2.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' A count of 3 yields the format "n3", so 1234.5678 shows as 1,234.568; a count of
                ' 0 leaves the column's existing format untouched.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    Me.dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If

                ' RecordCount is tested again because this block sits outside the first branch;
                ' the default warehouse changes only when a row exists and its code is numeric.
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                    Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                    Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                End If

                .Close()
            End With

            TbConfig = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads two permission flags for user Codigo_Usuario, reporting progress on frm_Principal's
    ''' status bar instead of this form's.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            System.Windows.Forms.Application.DoEvents()

            Dim TbConfig As Recordset = New ADODB.Recordset
            Dim myConfig As String = ""

            With TbConfig
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                myConfig = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfig, myConfig)
                myConfig = String.Empty

                ' The fields are read without a RecordCount check, so with no matching user the
                ' read raises an error that lands in the Catch and both flags keep their prior
                ' values.
                X_Altera_Valor_Requisicao = .Fields("X_ALTERA_VALOR_REQUISICAO").Value
                X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value

                .Close()
            End With

            TbConfig = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the entry, total and converted-value fields to numbers and reformats them, then
    ''' recomputes the line total from quantity and unit value.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            Me.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            ' Non-numeric text is replaced first (quantity with 1, everything else with 0), so
            ' each CDbl and Format call below gets a parseable number.
            If Not IsNumeric(Me.txt_VlUnitario.Text) Then Me.txt_VlUnitario.Text = 0
            If Not IsNumeric(Me.txt_NrQuantidade.Text) Then Me.txt_NrQuantidade.Text = 1
            If Not IsNumeric(Me.txt_VlDesconto.Text) Then Me.txt_VlDesconto.Text = 0
            If Not IsNumeric(Me.txt_PrDesconto.Text) Then Me.txt_PrDesconto.Text = 0

            If Not IsNumeric(Me.ed_TotalQuantidade.Text) Then Me.ed_TotalQuantidade.Text = 0
            If Not IsNumeric(Me.ed_TotalVl_Produtos.Text) Then Me.ed_TotalVl_Produtos.Text = 0
            If Not IsNumeric(Me.ed_TotalVl_Liquido.Text) Then Me.ed_TotalVl_Liquido.Text = 0
            If Not IsNumeric(Me.ed_TotalVl_Desconto.Text) Then Me.ed_TotalVl_Desconto.Text = 0

            If Not IsNumeric(Me.ed_VlTotal.Text) Then Me.ed_VlTotal.Text = 0

            If Not IsNumeric(Me.lbl_VlUnitario_Convertido.Text) Then Me.lbl_VlUnitario_Convertido.Text = 0
            If Not IsNumeric(Me.lbl_NrQuantidade_Convertida.Text) Then Me.lbl_NrQuantidade_Convertida.Text = 0

            ' Chooses a pattern with as many fixed decimals as the branch setting; with 3
            ' decimals, 1234.5 becomes "1,234.500" under a culture with comma grouping and point
            ' decimals. Counts outside 0 to 7 leave the text as entered.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#0")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#0")
                Case 1
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#0.0")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,#0.0")
                Case 2
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,##0.00")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,##0.00")
                Case 3
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,###0.000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,###0.000")
                Case 4
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,####0.0000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,####0.0000")
                Case 5
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#####0.00000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,#####0.00000")
                Case 6
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,######0.000000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,######0.000000")
                Case 7
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#######0.0000000")
                    Me.lbl_NrQuantidade_Convertida.Text = Format(CDbl(Me.lbl_NrQuantidade_Convertida.Text), "#,#######0.0000000")
            End Select

            ' Same selection as for quantity, driven by the unit-value decimal count, for the unit
            ' value and its converted label.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#0")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#0")
                Case 1
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#0.0")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#0.0")
                Case 2
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,##0.00")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,##0.00")
                Case 3
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,###0.000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,###0.000")
                Case 4
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,####0.0000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,####0.0000")
                Case 5
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#####0.00000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#####0.00000")
                Case 6
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,######0.000000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,######0.000000")
                Case 7
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#######0.0000000")
                    Me.lbl_VlUnitario_Convertido.Text = Format(CDbl(Me.lbl_VlUnitario_Convertido.Text), "#,#######0.0000000")
            End Select

            ' Totals and discounts use the Standard named format, which always shows two decimals
            ' with grouping, whatever the branch settings.
            Me.ed_TotalQuantidade.Text = Format(Me.ed_TotalQuantidade.Text, "Standard")
            Me.ed_TotalVl_Produtos.Text = Format(Me.ed_TotalVl_Produtos.Text, "Standard")
            Me.ed_TotalVl_Liquido.Text = Format(Me.ed_TotalVl_Liquido.Text, "Standard")
            Me.ed_TotalVl_Desconto.Text = Format(Me.ed_TotalVl_Desconto.Text, "Standard")

            Me.txt_VlDesconto.Text = Format(Me.txt_VlDesconto.Text, "Standard")
            Me.txt_PrDesconto.Text = Format(Me.txt_PrDesconto.Text, "Standard")

            ' The line total is quantity times unit value with no discount subtracted, parsed back
            ' from the text just formatted; quantity 2 and unit value 10.50 give 21, shown as
            ' "21.00".
            Me.ed_VlTotal.Text = CDbl(Me.txt_NrQuantidade.Text) * CDbl(Me.txt_VlUnitario.Text)
            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")

            Me.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Queries the items of the requisition in ed_Requisicao ordered by CD_ITEM, loads them into a
    ''' DataSet table through Set_Data_Pesquisa, and binds the grid through a BindingSource.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As DataSet = New DataSet
            Dim bs As BindingSource = New BindingSource
            Dim SQL As String
            Dim Valor As String

            ' The query derives VL_TOTAL_LIQUIDO as VL_TOTAL minus VL_DESCONTO, so a total of 100
            ' with a discount of 15 shows a net of 85.
            SQL = "SELECT CD_ITEM, CD_IDENTIFICACAO, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO," &
                  " VL_DESCONTO, PR_DESCONTO, VL_TOTAL, (VL_TOTAL - VL_DESCONTO) AS VL_TOTAL_LIQUIDO, CD_LOTE" &
                  " FROM DBO.SEL_REQUISICAO_ITENS" &
                  " WHERE (CD_REQUISICAO = " & CLng(Val(Me.ed_Requisicao.Text)) & ")" &
                  " ORDER BY CD_ITEM"

            Me.st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)
            ' The DataSet table name passed here must match the BindingSource DataMember set
            ' below, or the grid binds to nothing.
            Set_Data_Pesquisa(SQL, ds, "SEL_REQUISICAO_ITENS", 0)

            bs.DataSource = ds
            bs.DataMember = "SEL_REQUISICAO_ITENS"

            Me.dgv_Detalhamento.DataSource = bs

            If Me.dgv_Detalhamento.RowCount = 0 Then
                Me.st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Me.dgv_Detalhamento.RowCount > 0 Then
                Me.dgv_Detalhamento.ClearSelection()

                ' Restores the row chosen before the reload: Linha_Atual 4 selects the fifth row
                ' and its first cell, and the grid scrolls back to the saved top row iTopRow. A
                ' negative Linha_Atual skips the restore, and it must be below RowCount.
                If Linha_Atual >= 0 Then
                    Me.dgv_Detalhamento.Rows(0).Selected = False
                    Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    Me.dgv_Detalhamento.Rows(Linha_Atual).Cells.Item(0).Selected = True
                    Me.dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Loading_Fim(False)

            Valor = String.Empty

            Me.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the stored items of the requisition to 1, 2, 3 and so on in their current CD_ITEM
    ''' order, closing gaps; items 1, 3 and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItens_Atualiza As Recordset = New ADODB.Recordset
            Dim myItens_Atualiza As String
            Dim Ind As Integer

            With TbItens_Atualiza
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                myItens_Atualiza = "SELECT * FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & CLng(Val(Me.ed_Requisicao.Text)) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItens_Atualiza, myItens_Atualiza)
                myItens_Atualiza = String.Empty

                ' Walking in ascending order keeps each new number at or below the row's old
                ' number, while rows still waiting hold higher numbers, so with distinct item
                ' codes no update lands on a code not yet processed.
                If .RecordCount > 0 Then
                    Ind = 1

                    .MoveFirst()

                    While Not .EOF
                        ' The client-side recordset keeps the codes as first read, so the WHERE
                        ' clause matches the old code even after earlier rows were renumbered in
                        ' the table.
                        CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO_ITENS SET CD_ITEM = " & Ind & " WHERE (CD_REQUISICAO = " & CLng(Val(Me.ed_Requisicao.Text)) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Ind = Ind + 1
                        .MoveNext()
                    End While
                End If

                .Close()
            End With

            TbItens_Atualiza = Nothing

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment per column: codes centered, text left, numeric values right. The named
    ''' columns must already exist on the grid, or the lookup fails and the Catch reports it.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("CD_IDENTIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_TOTAL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, a later DataSource assignment such as the one in
            ' Carrega_Grid_Itens binds to the existing columns instead of adding a column for each
            ' field.
            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Controles"
    ''' <summary>
    ''' On close, each shared recordset is closed if its State is 1 (adStateOpen) and its reference
    ''' dropped before Libera_Form runs for this form.
    ''' </summary>
    Private Sub frm_Requisicao_Itens_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbRequisicaoItens.State = 1 Then TbRequisicaoItens.Close()
            TbRequisicaoItens = Nothing

            If TbRequisicao_Total.State = 1 Then TbRequisicao_Total.Close()
            TbRequisicao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
