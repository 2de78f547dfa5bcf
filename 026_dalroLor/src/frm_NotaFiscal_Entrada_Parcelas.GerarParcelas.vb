' Builds all the instalments of an entry note in one click. It reads the day offsets of the chosen
' form of payment and splits the total evenly to the cent. Each position gets its share of the
' leftover cents, and one TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS row is inserted per offset
' before the totals are reloaded. The busy indicator starts before the queries and is ended in
' Finally.
Imports System.Reflection
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_NotaFiscal_Entrada_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Generates the instalments of an entry that has none, from its form of payment
    ''' (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS): the total split evenly, the rounding difference spread
    ''' as the form of payment says, each due the form's days after the entry date.
    ''' </summary>
    Private Sub btn_GerarParcelas_Click(sender As Object, e As EventArgs) Handles btn_GerarParcelas.Click
        Try
            ' Runs only while the grid is empty, so a second click cannot duplicate instalments.
            ' These early exits still pass through Finally and call Loading_Fim.
            If dgv_Detalhamento.RowCount > 0 Then Exit Sub
            If Not IsNumeric(ed_FrPagto.Text) OrElse Not IsNumeric(ed_Entrada.Text) Then Exit Sub

            Dim Valor_Total As Double = If(IsNumeric(ed_VlLancamento.Text), CDbl(ed_VlLancamento.Text), 0)
            If Valor_Total = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Loading_Inicia(False)
            st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()

            Dim Codigo_Forma_Pagamento As Long = CLng(ed_FrPagto.Text)
            Dim Dias As DataTable = Tabela_Recordset(Executar_Consulta("SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = ? ORDER BY CD_ITEM", Codigo_Forma_Pagamento))
            If Dias.Rows.Count > 0 Then
                Dim Rst As ADODB.Recordset = Executar_Consulta("SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", Codigo_Forma_Pagamento)
                ' No row, a null value or empty text count as False; any other stored value goes
                ' through CBool.
                Dim Diferenca_Primeira_Parcela As Boolean = Not Rst.EOF AndAlso Convert.ToString(Rst.Fields(0).Value) <> "" AndAlso CBool(Rst.Fields(0).Value)
                Rst.Close()

                Dim Valor_Parcela As Double = Funcoes.Truncate(Valor_Total / Dias.Rows.Count, 2)
                ' These are the cents lost by the even split. If 100.00 over three rows gives
                ' 33.33 each, the remainder is 0.01, and it is handed per position to
                ' CalcularValorAjusteParcela.
                Dim Valor_Restante As Double = Math.Round(Valor_Total - Valor_Parcela * Dias.Rows.Count, 2)
                Dim Vencimento As New CalculoDataVencimento(New CalculoDataVencimentoOpcoes With {
                    .CodigoCliente = ToLong(ed_Fornecedor.Text, 0),
                    .CodigoFormaPagamento = Codigo_Forma_Pagamento,
                    .DataBaseVencimento = ed_DtEntrada.Text})
                ' A non-numeric wallet is stored as NULL.
                Dim Carteira As Object = If(IsNumeric(txtCarteira.Text), CObj(CLng(txtCarteira.Text)), DBNull.Value)
                ' Read once, so every row gets the same creation and update time.
                Dim Agora As Object = Busca_DataHora_Servidor(4)

                For Posicao As Integer = 1 To Dias.Rows.Count
                    Dim Linha As DataRow = Dias.Rows(Posicao - 1)
                    Dim Valor As Double = Valor_Parcela + CalcularValorAjusteParcela(CDec(Valor_Restante), Posicao, Diferenca_Primeira_Parcela)
                    ' NR_PARCELA follows the CD_ITEM order of the days (1, 2, ...). The due date
                    ' comes from Vencimento, built on the entry date and supplier, for the row's
                    ' NR_DIAS, and the currency value is 0.
                    Executar_Consulta("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA, CD_USUARIO, CD_USUARIOAT, NR_PARCELA, CD_CARTEIRA, DT_VENCIMENTO, VL_PARCELA, VL_PARCELA_MOEDA, DT_CADASTRO, DT_ATUALIZACAO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                      CLng(ed_Entrada.Text), CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(Posicao), Carteira,
                                      Vencimento.ObterProximaDataVencimento(CInt(Linha("NR_DIAS"))), Valor, 0.0, CDate(Agora), CDate(Agora))
                Next
            End If

            ' Also runs when the form of payment has no days and nothing was inserted.
            Carrega_Totais_Parcelas()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Loading_Fim(False)
        End Try
    End Sub

End Class
