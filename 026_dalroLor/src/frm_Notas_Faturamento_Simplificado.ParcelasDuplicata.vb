' Payment helpers of the simplified invoicing screen: the discount typed as a percentage of the
' products total, the refill of this user's rows in TMP_DUPLICATA with one row per installment of
' the loaded entry for the duplicate report, and the list of material codes a product search
' returns. Gera_Parcelas_Duplicata relies on lbl_Cod holding the entry code and on Codigo_Usuario
' to keep each user's rows apart in the shared temporary table.
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The discount typed, as a percentage of the products total (the base the payment method's
    ''' suggested discount is applied to). With no products total the percentage is 0.
    ''' </summary>
    Private Function CalcularPercentualDesconto() As String
        Dim valorDesconto As Decimal = ToDecimal(txt_VlDesconto.Text, 0)
        ' A zero or negative products total returns "0" before the division, so it never divides
        ' by zero. Example: a discount of 15 over products of 300 gives 15 / 300 * 100 = 5,
        ' rounded to two places.
        If _valorProdutos <= 0 Then Return "0"
        Return CStr(Math.Round(valorDesconto / _valorProdutos * 100D, 2))
    End Function

    ''' <summary>
    ''' Fills TMP_DUPLICATA with the installments of this entry for the duplicate report.
    ''' </summary>
    Private Function Gera_Parcelas_Duplicata() As Boolean
        Try
            Dim X_SQL As String
            Dim Rst_Recordset As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only the current user's rows are removed, so other users keep theirs and this run
            ' does not append to an earlier one.
            CnBanco.Execute("DELETE FROM DBO.TMP_DUPLICATA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()

            With Rst_Recordset
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount, and the check below depends on
                ' it.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Recordset, X_SQL)
                X_SQL = String.Empty

                ' An entry with no installments inserts nothing, and the function still returns
                ' True.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Do While Not .EOF
                        ' One INSERT ... SELECT runs per installment and copies that installment's
                        ' row from SEL_NOTAS_FATURAMENTO_DUPLICATA. It stamps the user code,
                        ' writes NR_DOCUMENTO into NR_CUPOMFISCAL and DS_LOGOMARCA into
                        ' IM_LOGOMARCA, and embeds the amount in words that NumeroToExtenso builds
                        ' from the recordset's VL_PARCELA. The two column lists pair by position,
                        ' so they must stay in the same order.
                        CnBanco.Execute("INSERT INTO DBO.TMP_DUPLICATA (CD_LANCAMENTO, NR_PARCELA, " _
                                        & "    CD_USUARIO, " _
                                        & "        DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, " _
                                        & "DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, " _
                                        & "NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, " _
                                        & "DT_EMISSAO, CD_CLIENTE, NR_CUPOMFISCAL, NR_PARCELAS, DT_VENCIMENTO, " _
                                        & "     DS_PARCELA_EXTENSO, " _
                                        & "                               IM_LOGOMARCA)" _
                                        & "SELECT " _
                                        & "                        CD_LANCAMENTO, NR_PARCELA, " & Codigo_Usuario & ", " _
                                        & "DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, " _
                                        & "DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, " _
                                        & "NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, " _
                                        & "DT_EMISSAO, CD_CLIENTE, NR_DOCUMENTO,   " _
                                        & "NR_PARCELAS, DT_VENCIMENTO, " _
                                        & "'" & NumeroToExtenso(!VL_PARCELA) & "', " _
                                        & "DS_LOGOMARCA " _
                                        & "FROM DBO.SEL_NOTAS_FATURAMENTO_DUPLICATA WHERE (CD_LANCAMENTO = " & !CD_LANCAMENTO & ")" _
                                        & " AND (NR_PARCELA = " & !NR_PARCELA & ")")
                        ' Each pass reads the next installment's CD_LANCAMENTO, NR_PARCELA and
                        ' VL_PARCELA from the recordset opened above.
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Rst_Recordset = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Return True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Rows inserted before a failure are not removed here. The status bar also keeps its
            ' last message instead of showing "Pronto.".
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Codes (CD_MATERIAL) of the materials the product search returns with the given filter (and
    ''' ordering), in the order the query gives them.
    ''' </summary>
    Private Function ObterListaProdutos(ByVal SqlPesquisaProduto As String, ByVal filtroPesquisaProduto As String) As List(Of String)
        Dim lista As New List(Of String)
        Dim Rs As New ADODB.Recordset
        Rs.ActiveConnection = CnBanco
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The filter is appended directly after the query text, so it must bring its own leading
        ' space or keyword. The result set must have a CD_MATERIAL column.
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, SqlPesquisaProduto & filtroPesquisaProduto)
        ' An empty result returns an empty list. There is no Try here, so a failing query raises
        ' to the caller.
        While Not Rs.EOF
            lista.Add(CStr(Rs.Fields("CD_MATERIAL").Value))
            Rs.MoveNext()
        End While
        Rs.Close()
        Return lista
    End Function

End Class
