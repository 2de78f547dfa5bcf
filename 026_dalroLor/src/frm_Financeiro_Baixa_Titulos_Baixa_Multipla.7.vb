' Records a multiple settlement of accounts-payable titles from the form's grid. Each grid row
' with a positive balance becomes one new row in TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS, written
' through a single ADODB recordset that is opened once and shared by every row. For each row, the
' form's text boxes supply the values common to the batch, such as date, bank account, currency
' and cheque data. After the insert, the new row's ID links the settlement to the user's cash
' history, and then the optional accounting, cost-center and commission steps run. Once all rows
' are done, TBL_FINANCEIRO_RECIBO rows for the settled launch codes are deleted.
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports DataHelper.DataGridViewSummary
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Baixa de Multipla CP"
    Private Sub BaixaMultiplaContaPagar()
        ' With an empty grid nothing runs: no status text, no loading indicator and no recordset.
        If dgv_Titulos.RowCount > 0 Then
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Loading_Inicia(False)

            ' The recordset is created outside the Try so the Finally block can check its state
            ' even when Open fails.
            Dim rsDB = New ADODB.Recordset
            Try
                Dim lstIdLancamento As New List(Of Integer)

                rsDB.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor opened on the whole table lets each AddNew and Update
                ' append a row and then read back that row's generated CD_ID.
                rsDB.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                rsDB.Open("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", CursorType:=ADODB.CursorTypeEnum.adOpenDynamic, LockType:=ADODB.LockTypeEnum.adLockPessimistic)

                ' Iterar sobre as linhas do DataGridView
                For Each registro As DataGridViewRow In dgv_Titulos.Rows.Cast(Of DataGridViewRow).Where(Function(row) CDbl(row.Cells("VL_SALDO").Value) > 0)
                    ' Each processed row adds its launch code to the list. Rows that share a
                    ' launch code but differ by parcel add the same code twice, which does no harm
                    ' in the IN list below.
                    lstIdLancamento.Add(ProcessarRegistrosContaPagar(registro, rsDB))
                Next

                ' The IN list is built from integers, so codes 15 and 22 give "IN (15,22)". An
                ' exception partway through skips this delete entirely.
                If lstIdLancamento.Count > 0 Then
                    _contextoIoC.ExecutarComando($"DELETE FROM TBL_FINANCEIRO_RECIBO WHERE CD_LANCAMENTO_CP IN ({String.Join(",", lstIdLancamento)})")
                End If
            Catch ex As Exception
                ' Errors go on to the caller only after Finally has closed the recordset and ended
                ' the loading indicator.
                Throw ex
            Finally
                ' The close happens only when the recordset is open, because Open itself may have
                ' thrown.
                If rsDB.State = ADODB.ObjectStateEnum.adStateOpen Then
                    rsDB.Close()
                End If
                Loading_Fim(False)
            End Try
        End If
    End Sub

    Private Function ProcessarRegistrosContaPagar(registro As DataGridViewRow, recordSetDB As ADODB.Recordset) As Integer
        ' The settlement date is the raw text box value, shared by every row in the batch.
        Dim DT_Baixa = txt_DtRecebimento.Text

        Dim CdLancamento = CInt(registro.Cells("CD_LANCAMENTO").Value)
        Dim NumeroParcela = CInt(registro.Cells("NR_PARCELA").Value)
        Dim ValorBaixa = CDec(registro.Cells("VL_SALDO").Value)
        Dim valorDesconto = CDec(registro.Cells("VL_DESCONTO").Value)
        Dim valorJuros = CDec(registro.Cells("VL_JUROS").Value)
        Dim valorMulta = CDec(registro.Cells("VL_MULTA").Value)

        ' The item number is looked up per launch and parcel pair. The same value is later passed
        ' to the cost-center step.
        Dim CdItem = CInt(Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", $"CD_LANCAMENTO = {CdLancamento} And NR_PARCELA = {NumeroParcela}"))

        ' Preencher outros campos
        With recordSetDB
            .AddNew()
            .Fields("CD_USUARIO").Value = Codigo_Usuario
            .Fields("CD_LANCAMENTO").Value = CdLancamento
            .Fields("CD_EMPRESA").Value = Codigo_Empresa
            .Fields("CD_MOEDA").Value = txt_Moeda.Text
            .Fields("CD_ITEM").Value = CdItem
            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
            .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_Baixa.Text
            .Fields("CD_HISTORICO").Value = txt_Historico.Text
            .Fields("CD_ORIGEM_DADOS").Value = 30 ' Mivorio Empresarial
            ' A non-numeric accounting table stores NULL instead of the text.
            .Fields("CD_TABELA_CONTABIL").Value = If(IsNumeric(txtTabelaContabil.Text), txtTabelaContabil.Text, DBNull.Value)
            .Fields("CD_CONTA_CONTABIL").Value = DeterminarContaContabil(registro)
            .Fields("CD_FORMA_PAGAMENTO").Value = DeterminarFormaPagamento(registro)
            .Fields("DT_PAGAMENTO").Value = DT_Baixa
            .Fields("NR_PARCELA").Value = NumeroParcela
            .Fields("VL_PAGAMENTO").Value = ValorBaixa
            .Fields("VL_DESCONTO").Value = valorDesconto
            ' When the flag is off, interest and fine are merged. For example, juros 10.00 and
            ' multa 2.50 store VL_JURO 12.50, and VL_MULTA is not set.
            If X_Gerar_Multa_Separado Then
                .Fields("VL_JURO").Value = valorJuros
                .Fields("VL_MULTA").Value = valorMulta
            Else
                .Fields("VL_JURO").Value = valorJuros + valorMulta
            End If
            ' Cheque data comes from the form, so every row in the batch gets the same cheque
            ' values.
            PreencherCamposCheque(recordSetDB)
            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            .Fields("DS_OBS").Value = If(Trim(txt_OBS.Text) = "", DBNull.Value, txt_OBS.Text)
            .Update()
        End With

        ' CD_ID is only read after Update, from the recordset's current row, and it serves as the
        ' CP settlement identifier.
        Dim idSelecaoAntecipacao As Integer = recordSetDB.Fields("CD_ID").Value

        AtualizarCodigoHistoricoCaixa(Codigo_Usuario, "CP", idSelecaoAntecipacao)

        ' Accounting reads NR_PARCELA and CD_ITEM back from the recordset's current row, so it has
        ' to run before the next AddNew moves the recordset.
        ProcessarContabilizacao(registro, recordSetDB)
        ProcessarCentroDeCusto(registro, CdItem)
        ProcessarComissao(registro)

        ' The launch code is returned rather than the new CD_ID, because the caller deletes
        ' receipts by launch code.
        Return CdLancamento
    End Function

    ''' <summary>
    ''' Precedence: the typed account if numeric, then Cod_Conta_Contabil if positive, then the
    ''' row's supplier expense account when flagged and numeric, and otherwise a lookup by the row's
    ''' entity.
    ''' </summary>
    Private Function DeterminarContaContabil(registros As DataGridViewRow)
        If IsNumeric(txt_Conta_CTB.Text) Then
            Return txt_Conta_CTB.Text
        ElseIf Cod_Conta_Contabil > 0 Then
            Return Cod_Conta_Contabil
        ElseIf registros.Cells("X_FORNECEDOR_DESPESA").Value = True AndAlso IsNumeric(registros.Cells("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value) Then
            Return registros.Cells("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value
        Else
            Return Busca_Conta_Contabil(registros.Cells("CD_ENTIDADE").Value)
        End If
    End Function

    ''' <summary>
    ''' Each cheque field stores its value only when numeric and NULL otherwise.
    ''' </summary>
    Private Sub PreencherCamposCheque(TbBaixaCP As ADODB.Recordset)
        TbBaixaCP.Fields("NR_CHEQUE").Value = If(IsNumeric(txt_NrCheque.Text), txt_NrCheque.Text, DBNull.Value)
        TbBaixaCP.Fields("CD_BACEN_CHEQUE").Value = If(IsNumeric(txt_Nr_Bacen_Cheque.Text), txt_Nr_Bacen_Cheque.Text, DBNull.Value)
        TbBaixaCP.Fields("CD_ENTIDADE_CHEQUE").Value = If(IsNumeric(txt_Entidade_Cheque.Text), txt_Entidade_Cheque.Text, DBNull.Value)
        TbBaixaCP.Fields("CD_LANCAMENTO_CHEQUE").Value = If(IsNumeric(Cd_Lancamento_Cheque), Cd_Lancamento_Cheque, DBNull.Value)
    End Sub

    ''' <summary>
    ''' A numeric payment method typed on the form applies to all rows. Otherwise each row's method
    ''' is read from SEL_FINANCEIRO_TITULOS_APAGAR by its launch code.
    ''' </summary>
    Private Function DeterminarFormaPagamento(registro As DataGridViewRow)
        Return If(IsNumeric(txt_FrPagto.Text), txt_FrPagto.Text, Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO = " & registro.Cells("CD_LANCAMENTO").Value, "", ""))
    End Function

    Private Sub ProcessarContabilizacao(registro As DataGridViewRow, recordSetDB As ADODB.Recordset)
        If X_Contabilizar = True Then
            frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamentos Contabeis."
            ' DoEvents lets the status text repaint before the accounting work blocks the UI
            ' thread.
            Application.DoEvents()

            Dim parametrosContabilizacao As New Mivorio.Empresarial.Dominio.Entidades.Contabilizacao.ParametrosContabilizacoes
            parametrosContabilizacao.CodigoLancamento = Convert.ToInt32(registro.Cells("CD_LANCAMENTO").Value)
            parametrosContabilizacao.NumeroParcela = Convert.ToInt32(recordSetDB.Fields("NR_PARCELA").Value)
            parametrosContabilizacao.CodigoItem = Convert.ToInt32(recordSetDB.Fields("CD_ITEM").Value)
            parametrosContabilizacao.OrigemContabilizacao = Mivorio.Empresarial.Entities.Financeiro.Enumeradores.OrigemContabilizacao.Baixa

            Dim contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(parametrosContabilizacao)

            contabilizacao.ProcessarLancamento()

        End If
    End Sub

    Private Sub ProcessarCentroDeCusto(registro As DataGridViewRow, Cd_Item As Integer)
        ' The cost-center split runs only when both panels are visible and the cost center is
        ' numeric. It is recorded with the fixed origin 14 and the row's full balance.
        If pnl_CentrodeCusto.Visible = True AndAlso pnl_ContaGerencial.Visible = True Then
            If IsNumeric(txt_Centro_Custo.Text) Then
                Dim Centro_Baixa = New Centro_Custo_Baixa With {
                    .CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text,
                    .CD_ITEM_PARCELA = Cd_Item,
                    .COD_LANCAMENTO = registro.Cells("CD_LANCAMENTO").Value,
                    .COD_ORIGEM = 14,
                    .DT_EMISSAO = registro.Cells("DT_EMISSAO").Value,
                    .DT_LANCAMENTO = txt_DtRecebimento.Text,
                    .DT_VENCIMENTO = registro.Cells("DT_VENCIMENTO").Value,
                    .NR_PARCELA = registro.Cells("NR_PARCELA").Value,
                    .NR_PARCELAS = registro.Cells("NR_PARCELAS").Value,
                    .VL_BAIXA = registro.Cells("VL_SALDO").Value,
                    .VL_PARCELA = registro.Cells("VL_PARCELA").Value,
                    .COD_CENTRO_CUSTO = txt_Centro_Custo.Text,
                    .COD_CONTA_GERENCIAL = txt_Conta_Gerencial.Text
                }
                Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(Centro_Baixa)
            End If
        End If
    End Sub

    Private Sub ProcessarComissao(registro As DataGridViewRow) 'COMISSAO
        Dim percentualComissao As Decimal = 0
        Dim cdVenda As Integer = 0

        ' When the invoice code is not numeric, the percentage stays 0 and no commission is
        ' inserted.
        If IsNumeric(registro.Cells("CD_NOTA_FATURAMENTO").Value) Then
            cdVenda = CInt(registro.Cells("CD_NOTA_FATURAMENTO").Value)

            Dim notaImportada = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_NOTA_FATURAMENTO_IMPORTADA", "TBL_NOTAS_EMITIDAS", " CD_NOTA = " & registro.Cells("CD_NOTA_FATURAMENTO").Value & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' If the note carries an imported note code, that code replaces cdVenda for both the
            ' percentage lookup and the commission record.
            If Not String.IsNullOrEmpty(notaImportada) Then
                cdVenda = Convert.ToInt32(notaImportada)
            End If

            percentualComissao = _repositorioFinanceiro.ObterPercentualComissaoContasPagar(cdVenda, CInt(Codigo_Empresa), CInt(Codigo_Filial))
        End If

        If percentualComissao > 0 Then
            ' ValorRecebimento is the negated balance, so a 150.00 balance is recorded as -150.00.
            Dim comissao As New Mivorio.Empresarial.BD.Tabelas.Finaceiro.Comissao With {
                                            .CodigoEmpresa = Codigo_Empresa,
                                            .CodigoFilial = Codigo_Filial,
                                            .CodigoUsuario = Codigo_Usuario,
                                            .CodigoVenda = cdVenda,
                                            .CodigoLancamento = registro.Cells("CD_LANCAMENTO").Value,
                                            .CodigoVendedor = cdVendedor,
                                            .PercentualComissao = percentualComissao,
                                            .ValorRecebimento = CDec(registro.Cells("VL_SALDO").Value) * -1,
                                            .CodigoCliente = CInt(registro.Cells("CD_ENTIDADE").Value),
                                            .DataLancamento = CDate(registro.Cells("DT_EMISSAO").Value),
                                            .DataBaixa = CDate(txt_DtRecebimento.Text),
                                            .DataVencimento = CDate(registro.Cells("DT_VENCIMENTO").Value),
                                            .NumeroParcela = CInt(registro.Cells("NR_PARCELA").Value),
                                            .NumeroDocumento = CStr(registro.Cells("NR_DOCUMENTO").Value),
                                            .Observacao = ""
                                        }

            _repositorioFinanceiro.InserirComissao(comissao, False)

        End If
    End Sub
#End Region


#Region "Atualizar Fluxo de Caixa"
    ''' <summary>
    ''' Only the exact strings "CR" and "CP" are handled. Any other origin returns without changing
    ''' anything.
    ''' </summary>
    Public Sub AtualizarCodigoHistoricoCaixa(codigoUsuario As Integer, origem As String, codigoIdentificador As Integer)
        Dim tituloBaixa As ITituloBaixa = Nothing
        Select Case origem
            Case "CR"
                tituloBaixa = _repositorioFinanceiro.ObterTituloAReceberBaixa(codigoIdentificador)
            Case "CP"
                tituloBaixa = _repositorioFinanceiro.ObterTituloAPagarBaixa(codigoIdentificador)
            Case Else
                Exit Sub
        End Select

        If tituloBaixa IsNot Nothing Then
            ' The cash history is looked up for the user object fetched from the given user code.
            Dim historicoCaixa = _repositorioFinanceiro.ObterHistoricoCaixa(_repositorioUsuario.ObterUsuario(codigoUsuario), 0)

            ' If no cash history is found, the null-conditional sets CodigoCaixa to Nothing before
            ' the entity is saved.
            tituloBaixa.CodigoCaixa = historicoCaixa?.Codigo
            _repositorioFinanceiro.AtualizarEntidade(tituloBaixa, "")
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Runs SP_CONTABIL_CONTABILIZAR on the shared connection with the launch, origin and branch,
    ''' followed by two constant 1 arguments. For example, 120, 5, 2 gives "SP_CONTABIL_CONTABILIZAR
    ''' 120, 5, 2, 1, 1".
    ''' </summary>
    Private Sub contabilizarTarifa(tipo As Boolean, idLancamento As Integer, origem As Integer, idFilial As Integer)
        Dim sql As String, cn As ADODB.Connection

        cn = ConexaoBd.CnBanco

        sql = "SP_CONTABIL_CONTABILIZAR " & idLancamento & ", " & origem & ", " & idFilial & ", " & 1 & ", " & 1

        cn.Execute(sql)

    End Sub

End Class
