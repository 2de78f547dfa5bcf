' Code behind the contract-management form that turns selected contract rows into service
' invoices. GerarNotaFiscal validates the grid, refreshes the temporary data, groups the checked
' rows into lists of entry codes and passes those lists to GerarNotaFiscalAgrupada. The payment
' helpers work on one entry through PagamentoLancamentoServico as a receivable of service origin.
' The due-day helper reads the due-date controls, and the currency helper builds a SQL batch that
' returns a contract's currency and exchange rate.
Imports System.Text
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Funções"

    ''' <summary>
    ''' Recalculates the receivable payments of one service entry through the payment service,
    ''' without keeping the service instance.
    ''' </summary>
    Private Sub RecalcularPagamentos(codigoLancamento As Integer)
        Dim recalculoPagamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Servico, TipoPagamento.Receber, codigoLancamento)
        recalculoPagamentoServico.RecalcularPagamentos()
    End Sub

    Private Sub GerarPagamentoAutomaticamente(codigoLancamento As Integer)
        Try
            ' Stored in the form field, so the last service built stays reachable after this
            ' method returns.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Servico, TipoPagamento.Receber, codigoLancamento)
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)

        Catch ex As ValorMinimoPermitidoParcelaExcecao
            Dim notaFiscal = _faturamentoServicoBusca.ObterNotaFiscal(codigoLancamento)
            If notaFiscal IsNot Nothing Then
                _faturamentoRepositorio.RemoverPagamentos(OrigemPagamento.Servico, notaFiscal.Codigo)
            End If
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub GerarNotaFiscal()

        Try
            ' Começo a geração da nota fiscal de serviço
            ValidarContratoGestaoSelecionado()
            ' Commits any pending checkbox edit, so the X_GERAR filter below sees the user's last
            ' click.
            dgv_Contratos.EndEdit()
            Ds_Titulos.Tables(0).GetChanges()
            ' Reset on every run so an earlier run's discount choice does not carry over.
            _utilizarDescontoBonificacaoServicosFixos = False


            'Validação dos dados informados
            If Not ValidarDadosInformados() Then Exit Sub

            ' The temporary table is updated before the grid is reloaded with only the selected
            ' rows. The totals are then checked on that reduced grid.
            AtualizarDadosTabelaTemporaria()

            RecarrecarGridSomenteRegistrosSelecionados()

            If Not ValidarValoresTotais() Then Exit Sub


            Dim nomeSoftwareNfse = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_SOFTWARE_NFSE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Variaveis.Codigo_Filial}", "", False)

            Dim tipoAgrupamento As String
            Dim emitirNotaUnificada As Boolean
            ' Index 0 groups by entity into one unified invoice and blanks the software name, so
            ' service-list changes always split groups. Any other index groups by contract.
            If cmb_Metodo_Agrupamento.SelectedIndex = 0 Then
                tipoAgrupamento = "CD_ENTIDADE"
                nomeSoftwareNfse = String.Empty
                emitirNotaUnificada = True
            Else
                tipoAgrupamento = "CD_CONTRATO"
                emitirNotaUnificada = False
            End If

            Dim codigoEntidadeLinha As Int64 = 0
            Dim codigoListaServicoLinha As Int64 = 0
            Dim codigoLancamento As List(Of Integer) = Nothing
            Dim listaLancamentos = New List(Of List(Of Integer))

            ' Sorting by group key, then by service-list code (DBNull counts as 0), then by
            ' service code puts the rows of each group next to each other, so the loop only has to
            ' spot changes.
            For Each linhaGrid As DataGridViewRow In (From Linha As DataGridViewRow In dgv_Contratos.Rows Where CBool(Linha.Cells("X_GERAR").Value) Order By Linha.Cells(tipoAgrupamento).Value, If(IsDBNull(Linha.Cells("CD_LISTA_SERVICO").Value), 0L, CLng(Linha.Cells("CD_LISTA_SERVICO").Value)), Linha.Cells("CD_SERVICO").Value Select Linha)
                ' A new group starts when the group key changes, or when the service-list code
                ' changes and the software is not "IPM WS". Example by entity: (5,list 10),(5,list
                ' 10),(5,list 20),(7,list 10) gives [r1,r2],[r3],[r4]. With "IPM WS" and grouping
                ' by contract, (3,list 10),(3,list 20) stays one group.
                If codigoEntidadeLinha <> linhaGrid.Cells(tipoAgrupamento).Value OrElse (codigoListaServicoLinha <> If(IsDBNull(linhaGrid.Cells("CD_LISTA_SERVICO").Value), 0L, CLng(linhaGrid.Cells("CD_LISTA_SERVICO").Value)) And nomeSoftwareNfse <> "IPM WS") Then
                    codigoLancamento = New List(Of Integer)
                    listaLancamentos.Add(codigoLancamento)
                End If

                codigoLancamento.Add(Funcoes.IntegerValue(linhaGrid.Cells("CD_ID"), 0))

                ' Remembers the current row's keys so the next row can be compared with them.
                codigoEntidadeLinha = linhaGrid.Cells(tipoAgrupamento).Value
                codigoListaServicoLinha = IIf(IsDBNull(linhaGrid.Cells("CD_LISTA_SERVICO").Value), 0, linhaGrid.Cells("CD_LISTA_SERVICO").Value)
            Next

            GerarNotaFiscalAgrupada(listaLancamentos, emitirNotaUnificada, nomeSoftwareNfse)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Only index 0 (fixed due date) returns a day, read as an integer from the text box, and
    ''' non-numeric text raises an error. Any other selection yields Nothing.
    ''' </summary>
    Private Function RetornarMelhorDiaVencimento() As Integer?
        Select Case cbxVencimentoFixoVariavel.SelectedIndex
            Case 0
                Return CInt(txtMelhorDiaVencimento.Text)
            Case 1
                Return Nothing
            Case 2
                Return Nothing
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a two-statement T-SQL batch and returns it as text, without running it. Because of
    ''' the inner join, a contract with no quotes for its currency leaves the variables NULL.
    ''' </summary>
    Private Function RetornarSqlPesquisaMoedaContrato(codigoContrato As Integer) As String
        Dim retorno = New StringBuilder
        retorno.AppendLine("declare @codigoMoeda as integer")
        retorno.AppendLine("declare @cotacaoConvertida as float")
        retorno.AppendLine("declare @cotacaoFixo as float")
        retorno.AppendLine("declare @cotacaoVariaveis as float")
        retorno.AppendLine("declare @cotacaoMoeda as float")
        retorno.AppendLine("declare @cotacaoContrato as float")
        retorno.AppendLine("")
        ' TOP 1 keeps the row with the latest quote date. Each ratio divides a value by its
        ' converted amount, is rounded to 4 decimals and becomes 0 when the converted amount is
        ' not positive. For example, 1000/200 gives 5.0.
        retorno.AppendLine("SELECT TOP 1")
        retorno.AppendLine("       @codigoMoeda = TBL_CONTRATOS_GESTAO.CD_MOEDA ,")
        retorno.AppendLine("	   @cotacaoContrato = TBL_CONTRATOS_GESTAO.VL_COTACAO,")
        retorno.AppendLine("       @cotacaoConvertida = ROUND(iif(TBL_CONTRATOS_GESTAO.VL_CONVERTIDO > 0,TBL_CONTRATOS_GESTAO.VL_CONTRATO/TBL_CONTRATOS_GESTAO.VL_CONVERTIDO,0),4) ,")
        retorno.AppendLine("	   @cotacaoFixo = ROUND(iif(TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_CONVERTIDO > 0,TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_VALOR/TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_CONVERTIDO,0),4),")
        retorno.AppendLine("	   @cotacaoVariaveis = round(iif(TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_CONVERTIDO > 0, (TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_UNITARIO * TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.NR_QUANTIDADE)/TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_CONVERTIDO,0),4) ,")
        retorno.AppendLine("	   @cotacaoMoeda = TBL_FINANCEIRO_MOEDAS_COTACAO.VL_COTACAO ")
        retorno.AppendLine("FROM TBL_CONTRATOS_GESTAO")
        retorno.AppendLine("LEFT JOIN TBL_CONTRATOS_GESTAO_VALORES_FIXOS ON TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO = TBL_CONTRATOS_GESTAO.CD_CONTRATO")
        retorno.AppendLine("LEFT JOIN TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS ON TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_CONTRATO_VINCULADO = TBL_CONTRATOS_GESTAO.CD_CONTRATO")
        retorno.AppendLine("INNER JOIN TBL_FINANCEIRO_MOEDAS_COTACAO ON TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA = TBL_CONTRATOS_GESTAO.CD_MOEDA")
        retorno.AppendLine($"WHERE TBL_CONTRATOS_GESTAO.CD_CONTRATO = {codigoContrato}")
        retorno.AppendLine("ORDER BY TBL_FINANCEIRO_MOEDAS_COTACAO.DT_COTACAO DESC,TBL_CONTRATOS_GESTAO.VL_CONTRATO,TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_VALOR,TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_MATERIAIS DESC	 		 ")

        retorno.AppendLine("")
        ' The rate is chosen in priority order: the contract's stored rate, then the contract
        ' ratio, the fixed-value ratio, the variable-value ratio (unit price times quantity), and
        ' finally the latest currency quote.
        retorno.AppendLine("SELECT @codigoMoeda as CodigoMoeda,")
        retorno.AppendLine("       case")
        retorno.AppendLine("	     when @cotacaoContrato > 0 then @cotacaoContrato")
        retorno.AppendLine("	     when @cotacaoConvertida > 0 then @cotacaoConvertida")
        retorno.AppendLine("		 when @cotacaoFixo > 0 then @cotacaoFixo")
        retorno.AppendLine("		 when @cotacaoVariaveis > 0 then @cotacaoVariaveis")
        retorno.AppendLine("		else @cotacaoMoeda end as ValorCotacao ")
        Return retorno.ToString

    End Function

#End Region

End Class
