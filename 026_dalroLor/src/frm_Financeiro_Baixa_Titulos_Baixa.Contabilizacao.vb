Imports System.Reflection

''' <summary>
''' The instalment totals line, the supplier's ledger account, the exchange variation posting and the
''' status of the financial projection a paid title came from.
''' </summary>
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa

    ''' <summary>
    ''' The query of the totals line of the instalment: its value, what its settlements paid and its
    ''' balance. X_Pagar picks the payables tables, otherwise the receivables.
    ''' </summary>
    Private Function ObterTotalizadorCPCR(ByVal Numero_Lancamento As String, ByVal Numero_Parcela As String, ByVal X_Pagar As Boolean) As String
        Dim Tabela As String = If(X_Pagar, "TBL_FINANCEIRO_TITULOS_APAGAR", "TBL_FINANCEIRO_TITULOS_ARECEBER")
        Dim Lancamento As Long = CLng(Numero_Lancamento)
        Dim Parcela As Long = CLng(Numero_Parcela)
        Return "SELECT 'Vl. Parcela: ' + FORMAT(P.VL_PARCELA, 'N2', 'pt-BR') + " &
               "'   Vl. Baixado: ' + FORMAT(ISNULL((SELECT SUM(B.VL_PAGAMENTO) FROM DBO." & Tabela & "_BAIXAS B WHERE B.CD_LANCAMENTO = P.CD_LANCAMENTO AND B.NR_PARCELA = P.NR_PARCELA), 0), 'N2', 'pt-BR') + " &
               "'   Vl. Saldo: ' + FORMAT(ISNULL(P.VL_SALDO, 0), 'N2', 'pt-BR') " &
               "FROM DBO." & Tabela & "_PARCELAS P WHERE P.CD_LANCAMENTO = " & Lancamento & " AND P.NR_PARCELA = " & Parcela
    End Function

    ''' <summary>
    ''' X_Buscar: puts the supplier's ledger account in the company (TBL_ENTIDADES_CONTA_CONTABEIS,
    ''' CD_CONTA_CTB_FOR) in the settlement's account, when the entity has one.
    ''' </summary>
    Private Sub Busca_Conta_Contabil(ByVal X_Buscar As Boolean)
        Try
            If Not X_Buscar OrElse Not IsNumeric(ed_Entidade.Text) Then Exit Sub
            Dim Rs = Executar_Consulta("SELECT P.CD_CONTA, P.DS_CONTA FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS E " &
                                       "INNER JOIN DBO.TBL_CONTABIL_PLANO_CONTAS P ON P.CD_CONTA = E.CD_CONTA_CTB_FOR AND P.CD_EMPRESA = E.CD_EMPRESA " &
                                       "WHERE E.CD_ENTIDADE = ? AND E.CD_EMPRESA = ?", CLng(ed_Entidade.Text), CLng(Codigo_Empresa))
            If Not Rs.EOF Then
                txt_Conta_CTB.Text = Texto_Campo(Rs, "CD_CONTA")
                lbl_Conta_CTB.Text = Texto_Campo(Rs, "DS_CONTA")
            End If
            Rs.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Posts the exchange variation (VL_VARIACAO) of the settlement in ed_Lancamento/ed_NrParcela/ed_Item
    ''' to the ledger under the settlement's origin: between the settlement's account and the branch's
    ''' variation account (CD_CONTA_CTB_VARIACAO_REC for receivables, _PAG for payables), with the
    ''' branch's gain history (CD_HISTORICO_VARIACAO_ATIVA) or loss history (_PASSIVA).
    ''' </summary>
    Private Sub GerarLctVariacaoCotacao(ByVal Origem As jalneMex.Contabilizacao.OrigemContabilizacao)
        Try
            Dim X_Pagar As Boolean = Mid(lab_Origem.Text, 1, 2) = "CP"
            Dim Tabela As String = If(X_Pagar, "DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")
            Dim Rs = Executar_Consulta("SELECT B.CD_EMPRESA, B.CD_FILIAL, B.DT_PAGAMENTO, B.VL_VARIACAO, B.CD_CONTA_CONTABIL, " &
                                       "F.CD_CONTA_CTB_VARIACAO_REC, F.CD_CONTA_CTB_VARIACAO_PAG, F.CD_HISTORICO_VARIACAO_ATIVA, F.CD_HISTORICO_VARIACAO_PASSIVA " &
                                       "FROM " & Tabela & " B INNER JOIN DBO.TBL_EMPRESAS_FILIAIS F ON F.CD_FILIAL = B.CD_FILIAL " &
                                       "WHERE B.CD_LANCAMENTO = ? AND B.NR_PARCELA = ? AND B.CD_ITEM = ?",
                                       CLng(ed_Lancamento.Text), CLng(ed_NrParcela.Text), CLng(ed_Item.Text))
            If Rs.EOF OrElse Not IsNumeric(Rs.Fields("VL_VARIACAO").Value) OrElse CDbl(Rs.Fields("VL_VARIACAO").Value) = 0 Then
                Rs.Close()
                Exit Sub
            End If

            Dim Variacao As Double = CDbl(Rs.Fields("VL_VARIACAO").Value)
            Dim Conta_Titulo As Object = Rs.Fields("CD_CONTA_CONTABIL").Value
            Dim Conta_Variacao As Object = Rs.Fields(If(X_Pagar, "CD_CONTA_CTB_VARIACAO_PAG", "CD_CONTA_CTB_VARIACAO_REC")).Value
            ' A higher rate is a gain on a receivable and a loss on a payable.
            Dim X_Ganho As Boolean = (Variacao > 0) Xor X_Pagar
            Dim Historico As Object = Rs.Fields(If(X_Ganho, "CD_HISTORICO_VARIACAO_ATIVA", "CD_HISTORICO_VARIACAO_PASSIVA")).Value
            Dim Empresa As Object = Rs.Fields("CD_EMPRESA").Value
            Dim Filial As Object = Rs.Fields("CD_FILIAL").Value
            Dim Data As Object = Rs.Fields("DT_PAGAMENTO").Value
            Rs.Close()

            If Not IsNumeric(Conta_Titulo) OrElse Not IsNumeric(Conta_Variacao) Then Exit Sub

            Executar_Consulta("INSERT INTO DBO.TBL_CONTABIL_LANCAMENTOS_CTB (CD_EMPRESA, CD_FILIAL, CD_LANCAMENTO, NR_PARCELA, CD_ITEM_PARCELA, CD_ORIGEM, DT_LANCAMENTO, " &
                              "CD_CONTA_DEBITO, CD_CONTA_CREDITO, CD_HISTORICO, VL_VALOR, NR_DOCUMENTO) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                              CLng(Empresa), CLng(Filial), CLng(ed_Lancamento.Text), CLng(ed_NrParcela.Text), CLng(ed_Item.Text), CLng(Origem), CDate(Data),
                              CLng(If(X_Ganho, Conta_Titulo, Conta_Variacao)), CLng(If(X_Ganho, Conta_Variacao, Conta_Titulo)),
                              CLng(If(IsNumeric(Historico), Historico, 0)), Math.Abs(Variacao), CStr(ed_Lancamento.Text))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The status of the financial projection the payable title in ed_Lancamento was generated from
    ''' (CD_LANCAMENTO_PROJECAO), from the balances of the title's instalments: Baixado when none is
    ''' left, BaixaParcial when some was paid, Gerado when nothing was. X_Exclusao: called after a
    ''' settlement was removed; the status follows the balances as well.
    ''' </summary>
    Private Sub AtualizarStatusProjecaoFinanceira(ByVal X_Exclusao As Boolean)
        Try
            Dim Projecao As Object = Busca_Valor_Parametros("SELECT CD_LANCAMENTO_PROJECAO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_LANCAMENTO = ?", CLng(ed_Lancamento.Text))
            If Not IsNumeric(Projecao) OrElse CLng(Projecao) <= 0 Then Exit Sub

            Dim Rs = Executar_Consulta("SELECT ISNULL(SUM(VL_PARCELA), 0) AS VL_PARCELA, ISNULL(SUM(VL_SALDO), 0) AS VL_SALDO " &
                                       "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = ?", CLng(ed_Lancamento.Text))
            Dim Vl_Parcela As Double = CDbl(Rs.Fields("VL_PARCELA").Value)
            Dim Vl_Saldo As Double = CDbl(Rs.Fields("VL_SALDO").Value)
            Rs.Close()

            Dim Status As EStatusProjecoesFinanceiras
            If Vl_Saldo <= 0 Then
                Status = EStatusProjecoesFinanceiras.Baixado
            ElseIf Vl_Saldo < Vl_Parcela Then
                Status = EStatusProjecoesFinanceiras.BaixaParcial
            Else
                Status = EStatusProjecoesFinanceiras.Gerado
            End If

            Executar_Consulta("UPDATE DBO.TBL_FINANCEIRO_PROJECOES SET CD_STATUS = ? WHERE CD_LANCAMENTO = ?", CLng(Status), CLng(Projecao))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
