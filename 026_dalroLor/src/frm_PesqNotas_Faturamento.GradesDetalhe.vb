' Fills the detail grids of the invoice search (product items, service items, receivable
' instalments and their payments) for the CD_LANCAMENTO on the current result row, and writes the
' partial-return choices back to TMP_DEVOLUCOES_AUTOMATICAS. Every grid goes through
' Carregar_Grade_Detalhe, which binds a new DataSet on each call. Loading the instalments also
' loads the payments of the current instalment, and moving within the instalment grid reloads
' them. Excluir_Item_Devolucao_Parcial must run after the user has ticked items and typed
' quantities; it updates each temporary row and then deletes the rows not kept.
Imports System.Reflection

Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>The invoice (CD_LANCAMENTO) on the current row of the result; 0 when the grid is empty.</summary>
    Private Function Lancamento_Atual() As Long
        ' With no current row the result is 0, so the detail queries ask for invoice 0.
        If dgv_Pesquisa.RowCount <= 0 OrElse dgv_Pesquisa.CurrentRow Is Nothing Then Return 0
        Dim valor = dgv_Pesquisa.CurrentRow.Cells("CD_LANCAMENTO").Value
        ' A non-numeric cell value, DBNull for example, also gives 0.
        Return If(IsNumeric(valor), CLng(valor), 0)
    End Function

    ''' <summary>Fills a detail grid; only the columns laid out in the designer are shown.</summary>
    Private Sub Carregar_Grade_Detalhe(ByVal grade As DataGridView, ByVal sql As String, ByVal tabela As String, ByVal descricao As String)
        ' A new DataSet and BindingSource are built on each call, so a reload replaces the grid's
        ' rows instead of adding to them.
        Dim dados As New DataSet
        Dim fonte As New BindingSource

        st_Pesquisa.Text = "Aguarde... Pesquisando " & descricao & "."
        Application.DoEvents()

        Set_Data_Pesquisa(sql, dados, tabela, 0)
        fonte.DataSource = dados
        fonte.DataMember = dados.Tables(tabela).TableName
        ' With automatic columns off, only designer columns appear, bound through their
        ' DataPropertyName; the query aliases must therefore match those names.
        grade.AutoGenerateColumns = False
        grade.DataSource = fonte

        st_Pesquisa.Text = "Pronto."
    End Sub

    ''' <summary>Product items of the invoice on the current row (SEL_NOTAS_FATURAMENTO_ITENS).</summary>
    Private Sub Pesquisar_Itens()
        Try
            Carregar_Grade_Detalhe(dgv_Pesquisa_Itens, "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & Lancamento_Atual() & " ORDER BY CD_ITEM",
                                   "SEL_NOTAS_FATURAMENTO_ITENS", "Itens")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Service items of the invoice on the current row (SEL_NOTAS_FATURAMENTO_SERVICOS).</summary>
    Private Sub Pesquisar_Servicos()
        Try
            Carregar_Grade_Detalhe(dgv_Pesquisa_Servico, "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & Lancamento_Atual() & " ORDER BY CD_ITEM",
                                   "SEL_NOTAS_FATURAMENTO_SERVICOS", "Serviços")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Instalments of the receivables the invoice generated (SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA
    ''' by CD_NOTA_FATURAMENTO) with their balance, then the payments of the instalment on show.
    ''' </summary>
    Private Sub Pesquisar_Parcelas()
        Try
            ' The invoice key is aliased to CD_LANCAMENTO, and the receivable's own key to
            ' CD_LANCAMENTO_CR, which Pesquisar_Baixa_Parcelas reads. Grouping by every selected
            ' column collapses duplicate rows, and rows are sorted by due date and then instalment
            ' number.
            Carregar_Grade_Detalhe(dgv_Pesquisa_Parcela,
                                   "SELECT CD_NOTA_FATURAMENTO AS CD_LANCAMENTO, CD_LANCAMENTO AS CD_LANCAMENTO_CR, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_SALDO " &
                                   "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE CD_NOTA_FATURAMENTO = " & Lancamento_Atual() & " " &
                                   "GROUP BY CD_NOTA_FATURAMENTO, CD_LANCAMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_SALDO ORDER BY DT_VENCIMENTO, NR_PARCELA",
                                   "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", "Parcelas")
            ' The payments are reloaded straight away so they match the instalment now current,
            ' not the previous invoice's.
            Pesquisar_Baixa_Parcelas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Payments of the instalment on the current row; net value = payment + interest - discount.</summary>
    Private Sub Pesquisar_Baixa_Parcelas()
        ' Both keys default to 0, so an empty instalment grid queries title 0, instalment 0.
        Dim titulo As Long = 0, parcela As Long = 0
        If dgv_Pesquisa_Parcela.RowCount > 0 AndAlso dgv_Pesquisa_Parcela.CurrentRow IsNot Nothing Then
            If IsNumeric(dgv_Pesquisa_Parcela.CurrentRow.Cells("CD_LANCAMENTO_CR").Value) Then titulo = CLng(dgv_Pesquisa_Parcela.CurrentRow.Cells("CD_LANCAMENTO_CR").Value)
            ' NR_PARCELA_PARCELAS is the grid column's name, not a field of the query.
            If IsNumeric(dgv_Pesquisa_Parcela.CurrentRow.Cells("NR_PARCELA_PARCELAS").Value) Then parcela = CLng(dgv_Pesquisa_Parcela.CurrentRow.Cells("NR_PARCELA_PARCELAS").Value)
        End If

        ' Null parts count as 0. For example, a payment of 100 with 5 interest and 2 discount
        ' gives a net value of 103.
        Carregar_Grade_Detalhe(dgv_Pesquisa_Parcela_Baixa,
                               "SELECT DT_PAGAMENTO, VL_PAGAMENTO, VL_DESCONTO, VL_JURO, ISNULL(VL_PAGAMENTO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0) AS VL_LIQUIDO " &
                               "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE CD_LANCAMENTO = " & titulo & " AND NR_PARCELA = " & parcela & " ORDER BY DT_PAGAMENTO",
                               "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "Baixas")
    End Sub

    Private Sub dgv_Pesquisa_Parcela_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa_Parcela.SelectionChanged
        Try
            ' Only when the user has focus on the grid, so selection changes caused by rebinding
            ' in code do not reload the payments again.
            If dgv_Pesquisa_Parcela.Focused Then Pesquisar_Baixa_Parcelas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Partial return: the quantities typed in the items grid and the items ticked are written to
    ''' the user's TMP_DEVOLUCOES_AUTOMATICAS rows of the invoice (discount prorated by the unit
    ''' discount), and the rows not kept (unticked or with nothing to import) are removed, as
    ''' frm_PesqNotaFiscal_Entrada does for purchases. False when that could not be done.
    ''' </summary>
    Private Function Excluir_Item_Devolucao_Parcial(ByVal Cod_Lancamento As Object) As Boolean
        Try
            ' When return mode is off, or the items grid is hidden or empty, there is nothing to
            ' write, and this counts as success.
            If Not X_Devolucao OrElse Not dgv_Pesquisa_Itens.Visible OrElse dgv_Pesquisa_Itens.RowCount <= 0 Then Return True
            Dim lancamento As Long = If(IsNumeric(Cod_Lancamento), CLng(Cod_Lancamento), 0)

            st_Pesquisa.Text = "Aguarde... Atualizando Quantidades Dados Temporários."
            Application.DoEvents()
            ' EndEdit commits the cell being edited, so a quantity still being typed is included.
            dgv_Pesquisa_Itens.EndEdit()

            For Each linha As DataGridViewRow In dgv_Pesquisa_Itens.Rows
                Dim idTemporario = linha.Cells("CD_ID_ITEM").Value
                ' Rows without a numeric CD_ID_ITEM have no temporary row to update and are
                ' skipped.
                If Not IsNumeric(idTemporario) Then Continue For

                ' A ticked box becomes 1; an empty or null cell, or an unticked one, becomes 0.
                Dim importar As Integer = If(Not IsDBNull(linha.Cells("X_IMPORTAR").Value) AndAlso linha.Cells("X_IMPORTAR").Value IsNot Nothing AndAlso CBool(linha.Cells("X_IMPORTAR").Value), 1, 0)
                Dim quantidade As Double = If(IsNumeric(linha.Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value), CDbl(linha.Cells("NR_QUANTIDADE_IMPORTAR_ITEM").Value), 0)

                Dim comando As New ADODB.Command
                comando.ActiveConnection = ConexaoBd.CnBanco
                comando.CommandType = ADODB.CommandTypeEnum.adCmdText
                ' The prorated discount is the unit discount times the quantity, so 0.50 × 4 gives
                ' 2.00. The CD_USUARIO filter limits the update to this user's temporary rows.
                comando.CommandText = "UPDATE DBO.TMP_DEVOLUCOES_AUTOMATICAS SET X_IMPORTAR = ?, NR_QUANTIDADE_IMPORTAR = ?, " &
                                      "VL_DESCONTO_RATEADO = ISNULL(VL_DESCONTO_RATEADO_UNITARIO, 0) * ? " &
                                      "WHERE CD_LANCAMENTO = ? AND CD_ID = ? AND CD_USUARIO = ?"
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, importar))
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, quantidade))
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, quantidade))
                ' The Long key is narrowed with CInt; a value outside the Integer range throws,
                ' and the Catch then returns False.
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(lancamento)))
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(idTemporario)))
                comando.Parameters.Append(comando.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
                comando.Execute()
            Next

            st_Pesquisa.Text = "Aguarde... Excluindo Dados Temporários."
            Application.DoEvents()

            Dim exclusao As New ADODB.Command
            exclusao.ActiveConnection = ConexaoBd.CnBanco
            exclusao.CommandType = ADODB.CommandTypeEnum.adCmdText
            ' This runs only after every update, so it sees the quantities and ticks just written.
            ' A row goes if its quantity is 0 or less, or if it is unticked.
            exclusao.CommandText = "DELETE FROM DBO.TMP_DEVOLUCOES_AUTOMATICAS WHERE CD_LANCAMENTO = ? AND CD_USUARIO = ? AND (NR_QUANTIDADE_IMPORTAR <= 0 OR X_IMPORTAR = 0)"
            exclusao.Parameters.Append(exclusao.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(lancamento)))
            exclusao.Parameters.Append(exclusao.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
            exclusao.Execute()

            st_Pesquisa.Text = "Pronto."
            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' Updates that ran before the error are not undone here.
            Return False
        End Try
    End Function

End Class
