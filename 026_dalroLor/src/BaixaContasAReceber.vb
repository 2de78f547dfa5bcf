' Writes the receipt of one imported receivable instalment, in the same steps as the payable side:
' resolve the payment form, number the new item, find the open cashier, append the row, read back
' CD_ID, split the cost centre and post to the ledger. It differs in three ways: it always reads
' the title, it carries the title's CD_NOTA_FATURAMENTO into the row, and it chooses the ledger
' origin from that note. Any failure is reported through Trata_Erros and returns False.
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.ImportacaoDados
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresaria.DBO.Repositorios

''' <summary>
''' Baixa de uma parcela de Contas a Receber (importação financeira): grava o recebimento em
''' TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS na conta corrente informada, como a baixa múltipla de
''' títulos, desdobra o centro de custo e gera o lançamento contábil.
''' </summary>
Public Class BaixaContasAReceber
    Inherits BaixaContas

    Public Sub New()
        ' Tabelas e views de Contas a Receber; "CR" é o DS_TIPO_IMPORTACAO da importação.
        TipoDeBaixa = New TipoBaixaContas("CR", "TBL_FINANCEIRO_TITULOS_ARECEBER", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS", "SRE_TMP_IMPORTACAO_FINANCEIRA_ARECEBER")
    End Sub

    ''' <summary>
    ''' Grava o recebimento da parcela e devolve o CD_ID e o CD_ITEM gravados em LancamentoDeBaixa.
    ''' Falso quando a gravação falha (o erro é mostrado).
    ''' </summary>
    Public Overrides Function BaixarFinanceiro(LancamentoDeBaixa As IBaixa) As Boolean
        ' Declared before Try so that the Catch can close it when a failure leaves it open.
        Dim rs As New ADODB.Recordset
        Try
            With LancamentoDeBaixa
                Dim Forma_Pagamento As Object = .Cd_Forma_Pagamento
                ' Stays DBNull when the title is not found or has no note.
                Dim Nota_Faturamento As Object = DBNull.Value
                ' Queried every time, unlike on the payable side, because the note is needed even
                ' when a payment form was given.
                Dim Titulo = Executar_Consulta("SELECT CD_FORMA_PAGAMENTO, CD_NOTA_FATURAMENTO FROM DBO." & .TipoDeBaixa.TabelaLancamento & " WHERE CD_LANCAMENTO = ?", .Cd_Lancamento)
                If Not Titulo.EOF Then
                    ' The title's form replaces a given form only when that form is zero or less.
                    ' If the title is missing, the given value is written as it is, not as NULL.
                    If .Cd_Forma_Pagamento <= 0 Then Forma_Pagamento = Titulo.Fields("CD_FORMA_PAGAMENTO").Value
                    Nota_Faturamento = Titulo.Fields("CD_NOTA_FATURAMENTO").Value
                End If
                Titulo.Close()

                ' The highest CD_ITEM of this title and instalment plus one, or 1 when none exist.
                Dim Item = Executar_Consulta("SELECT ISNULL(MAX(CD_ITEM), 0) + 1 AS CD_ITEM FROM DBO." & .TipoDeBaixa.TabelaBaixa & " WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ?", .Cd_Lancamento, .Nr_Parcela)
                .Cd_Item = CInt(Item.Fields("CD_ITEM").Value)
                Item.Close()

                Dim Codigo_Caixa As Integer = New FinanceiroRepositorio(New RepositorioBaseAdodb(CnBanco)).ObterCodigoCaixaEmAberto(.Cd_Usuario)

                rs.ActiveConnection = CnBanco
                rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The filter only serves to open the table's columns for AddNew; Update then
                ' inserts the new row.
                rs.Open("SELECT * FROM DBO." & .TipoDeBaixa.TabelaBaixa & " WHERE (CD_LANCAMENTO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                rs.AddNew()
                rs.Fields("CD_LANCAMENTO").Value = .Cd_Lancamento
                rs.Fields("NR_PARCELA").Value = .Nr_Parcela
                rs.Fields("CD_ITEM").Value = .Cd_Item
                rs.Fields("CD_EMPRESA").Value = .Cd_Empresa
                rs.Fields("CD_MOEDA").Value = .Cd_Moeda
                rs.Fields("CD_CONTA_CORRENTE").Value = .Cd_Conta_Corrente
                rs.Fields("CD_HISTORICO").Value = .Cd_Historico
                rs.Fields("CD_CONTA_CONTABIL").Value = .Cd_Conta_Contabil
                rs.Fields("CD_TABELA_CONTABIL").Value = If(.CodigoTabelaContabil > 0, .CodigoTabelaContabil, DBNull.Value)
                rs.Fields("CD_FORMA_PAGAMENTO").Value = Forma_Pagamento
                ' NULL unless the title belongs to a billing note.
                rs.Fields("CD_NOTA_FATURAMENTO").Value = Nota_Faturamento
                rs.Fields("CD_ORIGEM_DADOS").Value = 30 ' Mivorio Empresarial
                rs.Fields("CD_CAIXA").Value = If(Codigo_Caixa > 0, Codigo_Caixa, DBNull.Value)
                rs.Fields("DT_PAGAMENTO").Value = .Dt_Pagamento
                rs.Fields("VL_PAGAMENTO").Value = .Vl_Pagamento
                rs.Fields("VL_JURO").Value = .Vl_Juro
                rs.Fields("VL_DESCONTO").Value = .Vl_Desconto
                rs.Fields("DS_OBS").Value = If(Trim(.Ds_Obs) = "", DBNull.Value, .Ds_Obs)
                rs.Fields("CD_USUARIO").Value = .Cd_Usuario
                rs.Fields("CD_USUARIOAT").Value = .Cd_UsuarioAt
                rs.Fields("CD_USUARIO_CONCILIACAO").Value = .Cd_Usuario_Conciliacao
                rs.Fields("DT_CONCILIACAO").Value = .Dt_Conciliacao
                rs.Fields("DT_CONCILIACAO_SERVER").Value = .Dt_Conciliacao_Server
                rs.Fields("DT_CADASTRO").Value = .Dt_Cadastro
                rs.Fields("DT_ATUALIZACAO").Value = .Dt_Atualizacao
                rs.Update()
                ' The new row's CD_ID is put back on the argument for the caller.
                .Cd_Id = CInt(rs.Fields("CD_ID").Value)
                rs.Close()

                ' Cost centre split of the paid amount (origin 15: receivables), as the multiple settlement does.
                If .Cd_CentroCusto > 0 Then
                    ' Uses origin 15 here against 14 on the payable side; otherwise the split gets
                    ' the same values.
                    Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(New Centro_Custo_Baixa With {
                        .COD_ORIGEM = 15,
                        .COD_LANCAMENTO = LancamentoDeBaixa.Cd_Lancamento,
                        .NR_PARCELA = LancamentoDeBaixa.Nr_Parcela,
                        .CD_ITEM_PARCELA = LancamentoDeBaixa.Cd_Item,
                        .CD_CONTA_CORRENTE = LancamentoDeBaixa.Cd_Conta_Corrente,
                        .DT_EMISSAO = LancamentoDeBaixa.Dt_Pagamento,
                        .DT_LANCAMENTO = LancamentoDeBaixa.Dt_Pagamento,
                        .DT_VENCIMENTO = LancamentoDeBaixa.Dt_Vencimento,
                        .VL_PARCELA = LancamentoDeBaixa.Vl_Parcela,
                        .VL_BAIXA = LancamentoDeBaixa.Vl_Pagamento,
                        .COD_CENTRO_CUSTO = LancamentoDeBaixa.Cd_CentroCusto,
                        .COD_CONTA_GERENCIAL = If(LancamentoDeBaixa.Cd_ContaGerencial > 0, CStr(LancamentoDeBaixa.Cd_ContaGerencial), "")})
                End If
            End With

            ' An error in the posting is caught below and returns False, after the row is already
            ' saved.
            GerarLancamentoContabil(LancamentoDeBaixa)
            Return True
        Catch ex As Exception
            If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "BaixaContasAReceber")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lançamento contábil da baixa gravada, quando a empresa contabiliza: o título de uma nota de
    ''' faturamento pela nota e parcela, os demais pela baixa (CD_LANCAMENTO, NR_PARCELA, CD_ITEM).
    ''' </summary>
    Public Overrides Sub GerarLancamentoContabil(LancamentoDeBaixa As IBaixa)
        If Variaveis.X_Contabilizar Then
            jalneMex.Variaveis.CnBanco = CnBanco
            ' Reads the title again instead of reusing what BaixarFinanceiro read, so the method
            ' depends only on Cd_Lancamento, Nr_Parcela and Cd_Item of the argument.
            Dim Titulo = Executar_Consulta("SELECT CD_NOTA_FATURAMENTO FROM DBO." & LancamentoDeBaixa.TipoDeBaixa.TabelaLancamento & " WHERE CD_LANCAMENTO = ?", LancamentoDeBaixa.Cd_Lancamento)
            Dim Nota_Faturamento As Object = If(Titulo.EOF, DBNull.Value, Titulo.Fields("CD_NOTA_FATURAMENTO").Value)
            Titulo.Close()
            ' With no note, or no title, it posts BaixaTituloReceber keyed by the title, the
            ' instalment and the item.
            If IsDBNull(Nota_Faturamento) Then
                Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTituloReceber, LancamentoDeBaixa.Cd_Lancamento, LancamentoDeBaixa.Nr_Parcela, LancamentoDeBaixa.Cd_Item).ProcessarLancamento()
            Else
                ' With a note, it posts Baixa_de_Titulos keyed by the note code and the
                ' instalment, with no item passed.
                Call New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.Baixa_de_Titulos, CInt(Nota_Faturamento), LancamentoDeBaixa.Nr_Parcela).ProcessarLancamento()
            End If
        End If
    End Sub

End Class
