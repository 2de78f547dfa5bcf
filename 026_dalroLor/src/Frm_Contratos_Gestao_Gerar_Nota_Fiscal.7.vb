' Validation and data-refresh helpers for turning the contract rows shown in dgv_Contratos into a
' service invoice. ValidaSaldoServicos calls ValidarSaldoNotaContrato for each grid row of each
' grouped contract, and ValidarCotacaoContrato compares the contract's exchange rate with the
' latest stored rate. concatenarObservacoesDescontos reads discount notes through an ADODB
' recordset. AtualizarDadosTabelaTemporaria writes the grid's X_GERAR flag, and for checked rows
' the quantity and total, into TMP_CONTRATOS_GESTAO. RecarrecarGridSomenteRegistrosSelecionados
' then reloads from the SRE_TMP_CONTRATOS_GESTAO source with X_GERAR = 1, so it shows only flags
' the update has already written. ValidarDadosInformados checks the header fields and requires at
' least one checked row.
Imports System.Text
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos
Imports Mivorio.Empresarial.Repositorio.Financeiro

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when a service has no balance, so True means the invoice is blocked. A service
    ''' code appears once per failing grid row, so it can repeat in the message.
    ''' </summary>
    Private Function ValidaSaldoServicos(lista As List(Of Integer), listaCodigosContratosAgrupados As IEnumerable(Of Integer), listaValoresFixosSelecionados As IEnumerable(Of DataGridViewRow)) As Boolean
        Dim listaCodigoServicoInconsistente As New List(Of String)
        Dim possuiInconsistencia As Boolean
        ' The loop variable holds a contract code; contracts for which PossuiContrato is False are
        ' skipped without a check.
        For Each chr As Integer In listaCodigosContratosAgrupados
            ' Each contract gets a new ContratosServico built on a BancoContexto taken from the
            ' IoC kernel.
            Dim servicoContratado As New ContratosServico(IoC.Kernel.Get(Of BancoContexto)())
            If servicoContratado.PossuiContrato(chr) = False Then
                Continue For
            End If
            For Each linhaContrato As DataGridViewRow In (From Linha As DataGridViewRow In dgv_Contratos.Rows
                                                  Where CInt(Linha.Cells("CD_CONTRATO").Value) = chr
                                                  Select Linha)
                Dim valor = linhaContrato.Cells("VL_TOTAL").Value
                Dim codigoServico = linhaContrato.Cells("CD_SERVICO").Value
                ' True here means the row's total would push the contract past the service's
                ' contracted value.
                Dim resultado = ValidarSaldoNotaContrato(chr, codigoServico, valor)
                If resultado Then
                    listaCodigoServicoInconsistente.Add(codigoServico)
                End If
            Next
        Next
        If listaCodigoServicoInconsistente.Count > 0 Then
            MsgBox(String.Format("Nota Fiscal de Serviço não gerada!{0}Serviços sem saldo: {1}", vbNewLine, String.Join(", ", listaCodigoServicoInconsistente)), vbOKOnly + vbInformation, My.Application.Info.Title)
            possuiInconsistencia = True
            Return possuiInconsistencia
        End If
        Return possuiInconsistencia
    End Function

    ''' <summary>
    ''' The amount from BuscarSaldoTotalContrato is added to the new row total and compared with
    ''' ValorServico. With 800, a total of 300 and a ValorServico of 1000, 1100 &gt; 1000 returns
    ''' True. An amount of exactly 0 returns False for any total, so it is never compared.
    ''' </summary>
    Private Function ValidarSaldoNotaContrato(codigoContrato As Integer, codigoServico As Integer, valorTotal As Decimal)
        Dim servicosContrados As New Mivorio.Empresarial.Negocios.Faturamento.Contratos.ContratosServico(IoC.Kernel.Get(Of BancoContexto)())
        Dim saldoContrato = servicosContrados.BuscarSaldoTotalContrato(codigoContrato, codigoServico)
        Dim valorContrato = servicosContrados.BuscarContratoPorServico(codigoContrato, codigoServico)
        If saldoContrato = 0 Then
            Return False
        End If
        ' Strictly greater: 700 + 300 against 1000 is allowed.
        If (saldoContrato + valorTotal) > valorContrato.ValorServico Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True, allowing billing, when the configuration accepts outdated rates or the
    ''' currency code is 0. Otherwise the latest rate for the currency must equal the contract's
    ''' rate exactly. 5.1234 against 5.1235 shows the warning and returns False.
    ''' </summary>
    Private Function ValidarCotacaoContrato(codigoContrato As Integer, codigoMoeda As Integer, valorCotacao As Decimal) As Boolean
        If _configuracoesFaturamento.FaturarContratoCotacaoDesatualizada OrElse codigoMoeda = 0 Then
            Return True
        Else
            Dim cotacao As New FinanceiroRepositorio(
                Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            Dim cotacaoMoedaAtual = cotacao.ObterUltimaCotacao(codigoMoeda)
            Dim valorCotacaoAtual As Decimal = cotacaoMoedaAtual.ValorCotacao

            If valorCotacaoAtual <> valorCotacao Then
                MsgBox(
                    String.Format(
                        "Contrato com Cotação desatualizada, não é possível realizar o faturamento! Verifique a cotação da Moeda e do Contrato!{0}Contrato: {1}!",
                        vbNewLine, codigoContrato), vbOKOnly + vbExclamation, My.Application.Info.Title)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' CodigoContrato is inserted straight into both IN (...) clauses, so it may carry a
    ''' comma-separated list of codes. The date is formatted as yyyyMMdd HH:mm:ss for the BETWEEN
    ''' checks against DT_INICIAL and DT_FINAL.
    ''' </summary>
    Private Function concatenarObservacoesDescontos(CodigoContrato As String, DataEmissao As String) As String
        Dim Rst_Auxiliar As New Recordset
        Dim Sql_Script As New StringBuilder

        Dim observacoesDescontos As New StringBuilder

        Try
            Rst_Auxiliar.ActiveConnection = ConexaoBd.CnBanco
            Rst_Auxiliar.CursorLocation = CursorLocationEnum.adUseClient

            If Rst_Auxiliar.State = ObjectStateEnum.adStateOpen Then Rst_Auxiliar.Close()

            ' The inner FOR XML PATH('') subquery joins the DS_OBS of every listed contract valid
            ' on that date, each cut to 600 characters and followed by a space. The outer GROUP BY
            ' repeats that same joined text on one row per contract.
            Sql_Script.
                Append(String.
                Format("SELECT CD_CONTRATO,
		                    COALESCE(
		                    (SELECT CAST(DS_OBS AS VARCHAR(600)) + ' ' AS [text()]
		                    FROM TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO_SERVICOS_FIXOS AS O
		                    WHERE O.CD_CONTRATO IN ({0}) AND '{1}' BETWEEN DT_INICIAL AND DT_FINAL
		                    ORDER BY CD_CONTRATO
		                    FOR XML PATH(''), TYPE).value('.[1]', 'VARCHAR(MAX)'), '') AS Observacoes
                            FROM TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO_SERVICOS_FIXOS
                            WHERE CD_CONTRATO IN ({2}) AND '{3}' BETWEEN DT_INICIAL AND DT_FINAL
                            GROUP BY CD_CONTRATO;", CodigoContrato, Format(CDate(DataEmissao), "yyyyMMdd HH:mm:ss"), CodigoContrato,
                              Format(CDate(DataEmissao), "yyyyMMdd HH:mm:ss")))

            ' A client-side cursor (set above) is what lets RecordCount give the real row count
            ' instead of -1.
            Rst_Auxiliar.Open(Sql_Script.ToString, CursorType:=CursorTypeEnum.adOpenDynamic, LockType:=LockTypeEnum.adLockPessimistic)
            Sql_Script.Clear()

            ' No discount valid on the emission date yields an empty string.
            If Rst_Auxiliar.RecordCount = 0 Then
                Return ""
            End If

            ' Only the first row is read, and since every row holds the same joined text, that
            ' covers all contracts. A leading space is added so the text can be appended to other
            ' notes.
            observacoesDescontos.Append(String.Format(" {0}", Rst_Auxiliar.Fields("Observacoes").Value))

            Rst_Auxiliar.Close()

            Dim textoObservacoes As String = observacoesDescontos.ToString
            observacoesDescontos.Clear()
            Return textoObservacoes
        Catch ex As Exception
            ' Errors are passed to Trata_Erros with the method name, and the Finally block closes
            ' the recordset on every path.
            Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbNewLine,
                                      System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        Finally
            If Rst_Auxiliar.State = ObjectStateEnum.adStateOpen Then Rst_Auxiliar.Close()
        End Try
    End Function

    ''' <summary>
    ''' Checked rows also store quantity and total; unchecked rows only store the flag.
    ''' </summary>
    Private Sub AtualizarDadosTabelaTemporaria()
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados dos Contratos Selecionados."
        Application.DoEvents()

        For Each _Linha In dgv_Contratos.Rows
            If CBool(_Linha.Cells("X_GERAR").Value) Then
                ' CDbl turns the cell into a number, which is then converted back to text in the
                ' current culture. Replace changes a comma decimal separator into a dot for the
                ' SQL literal, so 12,5 becomes 12.5.
                ConexaoBd.CnBanco.Execute(
                    "UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_GERAR = " & Convert.ToInt32(_Linha.Cells("X_GERAR").Value) &
                    ", NR_QUANTIDADE = " &
                    Replace(CDbl(_Linha.Cells("NR_QUANTIDADE").Value), ",", ".") & ", VL_TOTAL = " &
                    Replace(CDbl(_Linha.Cells("VL_TOTAL").Value), ",", ".") & " WHERE CD_ID = " &
                    _Linha.Cells("CD_ID").Value)
            Else
                ConexaoBd.CnBanco.Execute(
                    "UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_GERAR = " & Convert.ToInt32(_Linha.Cells("X_GERAR").Value) &
                    " WHERE CD_ID = " & _Linha.Cells("CD_ID").Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a correlated COUNT subquery as text; it is not run here. It counts linked invoices of
    ''' the same contract whose fixed or variable service matches the temporary row.
    ''' </summary>
    Private Function RetornarFiltroServicosEmitidos() As String
        Dim filtro As String =
            "Select COUNT(CD_CONTRATO) FROM SEL_CONTRATOS_GESTAO_NOTAS_FATURAMENTO_VINCULADAS WHERE SEL_CONTRATOS_GESTAO_NOTAS_FATURAMENTO_VINCULADAS.CD_CONTRATO = SRE_TMP_CONTRATOS_GESTAO.CD_CONTRATO"

        filtro = filtro & " And (CD_SERVICO_FIXO = SRE_TMP_CONTRATOS_GESTAO.CD_VALOR_FIXO Or CD_SERVICO_VARIAVEL = " +
                 "SRE_TMP_CONTRATOS_GESTAO.CD_VALOR_VARIAVEL)"

        If txt_Mes.Text <> "" Then
            Dim mes As Integer
            ' A month that fails to parse leaves 0, giving MONTH(DT_EMISSAO) = 0, which no date
            ' matches.
            Integer.TryParse(txt_Mes.Text, mes)
            filtro = filtro & String.Format(" And MONTH(DT_EMISSAO) = {0}", mes)
        End If

        Dim ano As Integer
        Integer.TryParse(txtAnoSemFaturamento.Text, ano)
        ' The year filter is added only when the box has text. Unparsable text adds YEAR = 0.
        filtro = filtro & If(String.IsNullOrEmpty(txtAnoSemFaturamento.Text), "", String.Format(" And YEAR(DT_EMISSAO) = {0}", ano))

        Return filtro
    End Function

    Private Sub RecarrecarGridSomenteRegistrosSelecionados()
        frm_Principal.st_Status.Text = "Aguarde... Carregando Contratos Selecionados."
        Application.DoEvents()
        Ds_Titulos.Clear()
        ' With ServicoSemFaturamentoMes the subquery count must equal 0, so only services not yet
        ' invoiced in the period are kept. Otherwise ">= 0" is true for every count and nothing is
        ' excluded. Only rows of the current user with X_GERAR = 1 are loaded.
        Set_Data_Pesquisa(String.Format("Select * FROM DBO.SRE_TMP_CONTRATOS_GESTAO WHERE ({0}) And " +
                                        "(CD_USUARIO = {1}) And ({2}) {3} 0 And X_GERAR = 1 ORDER BY DS_ENTIDADE, " +
                                        "DS_ORIGEM",
                                        Filtro_Pesquisa, Codigo_Usuario, RetornarFiltroServicosEmitidos(), IIf(_configuracoesFaturamento.ServicoSemFaturamentoMes, " = ", " >= ")), Ds_Titulos, "DBO.SRE_TMP_CONTRATOS_GESTAO", 0)
        Bs_Titulos.DataSource = Ds_Titulos
        Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.SRE_TMP_CONTRATOS_GESTAO").TableName
        nav_Bar.BindingSource = Bs_Titulos
        dgv_Contratos.DataSource = Bs_Titulos

        ' Grouping index 0 sorts by entity, service list and service, and index 1 by CD_ID. Any
        ' other index keeps the query's ORDER BY DS_ENTIDADE, DS_ORIGEM.
        Select Case cmb_Metodo_Agrupamento.SelectedIndex
            Case 0
                Bs_Titulos.Sort = "CD_ENTIDADE, CD_LISTA_SERVICO, CD_SERVICO"
                dgv_Contratos.DataSource = Bs_Titulos
            Case 1
                Bs_Titulos.Sort = "CD_ID"
                dgv_Contratos.DataSource = Bs_Titulos
        End Select
    End Sub

    Private Function ValidarDadosInformados() As Boolean
        ' An empty grid fails without any message.
        If dgv_Contratos.RowCount <= 0 Then
            Return False
        End If

        If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "O Código da Carteira é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "O Código da Forma de Pagamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_Frete.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "O Código Do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_SerieNF.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "O Código da Série da Nota Fiscal é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_CME.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "O Código da Natureza de Estoque é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "O Código Do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        If Not IsDate(txt_DtEmissao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatória.", ErrorIconAlignment.MiddleLeft)
        ' For a fixed due date (index 0), the best day must be numeric and between 1 and 31.
        ' OrElse skips CDbl on non-numeric text, and the Else branch clears the error.
        If cbxVencimentoFixoVariavel.SelectedIndex = 0 AndAlso (Not IsNumeric(txtMelhorDiaVencimento.Text) OrElse CDbl(txtMelhorDiaVencimento.Text) < 1 OrElse CDbl(txtMelhorDiaVencimento.Text) > 31) Then
            Provider_Erro(frm_Principal.ErrorProvider, cbxVencimentoFixoVariavel, "Valor informado errado", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, cbxVencimentoFixoVariavel, "", ErrorIconAlignment.MiddleLeft)
        End If

        ' Any error still set on the form's controls blocks generation and moves the focus to the
        ' first faulty field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        ' At least one row must have X_GERAR checked.
        If (From Linha As DataGridViewRow In dgv_Contratos.Rows
            Where CBool(Linha.Cells("X_GERAR").Value)
            Select Linha.Cells("CD_ID").Value).Count = 0 Then

            MsgBox(String.Format("Nenhum Valor Fixo foi Selecionado!{0}Selecione um Valor Fixo para Faturar os Contratos!", vbNewLine), vbOKOnly + vbExclamation, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

End Class
