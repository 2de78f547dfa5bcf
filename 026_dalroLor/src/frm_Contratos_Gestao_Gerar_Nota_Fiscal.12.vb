' Supports a contract billing form that queries and updates its own tables through a shared ADODB
' connection, ConexaoBd.CnBanco, using client-side cursors. One group of routines reads material
' tax settings, clears pending billing rows for contracts already billed in the chosen month,
' splits a generated note's total across contract cost items, and collects observation text. Two
' routines total the discounts and bonuses valid on the emission date typed in txt_DtEmissao. The
' rest are event handlers that validate the month and due-day fields and toggle controls. Errors
' in most routines go to Trata_Erros instead of propagating.
Imports System
Imports System.ComponentModel
Imports System.Text
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a DataSet with the tax rule text and the INSS and IRRF percentages of one material,
    ''' held in a table named SEL_MATERIAIS. A non-numeric code or any exception returns the DataSet
    ''' still empty, so callers must check its tables before reading rows.
    ''' </summary>
    Public Function Get_Configuracoes_Materiais_Servicos_Contrato(ByVal Cod_Material As String) As DataSet

        Dim DsServicos As New DataSet
        Dim RsServico As New ADODB.Recordset


        Try

            If IsNumeric(Cod_Material) = False Then Return DsServicos

            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Ordem de Serviço."
            Application.DoEvents()

            Dim Comando As String = ""

            Comando = "SELECT DS_REGRA_OBS_IMPOSTOS_SERVICOS, PR_INSS, PR_IRRF FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Material

            With RsServico
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Reopening is retried for as long as Procedures.Get_DeadLock returns True for the
                ' failure. When it returns False, the loop ends with the recordset still closed.
                While True
                    Try
                        .Open(Comando, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit While
                    Catch ex As Exception
                        If Not Procedures.Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, "", $"{ex.Message}{vbNewLine}Comando: {Comando}") Then Exit While
                    End Try
                End While
            End With

            Comando = String.Empty

            ' The State check below covers the case where every open attempt failed; State 1 is
            ' the ADODB open state.
            Preencher_DataSet(DsServicos, RsServico, "SEL_MATERIAIS")

            If RsServico.State = 1 Then RsServico.Close()
            RsServico = Nothing

            Comando = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            Return DsServicos

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return DsServicos

        End Try

    End Function

    ''' <summary>
    ''' Walks the rows of billed contract services for the period and deletes the matching rows from
    ''' TMP_CONTRATOS_GESTAO whenever the linked note in TBL_NOTAS_FATURAMENTO has status 2. This
    ''' keeps those services from being offered for billing again.
    ''' </summary>
    Public Sub Contratos_Sem_Faturamento_Mes()


        If IsNumeric(txt_Mes.Text) = False Then Exit Sub

        Dim Rs_Sem_Faturamento_Mes As ADODB.Recordset = New ADODB.RecordsetClass()

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos Mês/Ano Reajuste."
        Application.DoEvents()

        Dim Comando As String

        Dim Status_NF As String

        Dim Periodo As String = frm_Principal.st_Periodo.Text

        ' With billing option index 4, the period is replaced by the server date on both sides.
        ' This keeps the "date à date" layout that the year extraction below depends on.
        If cmb_Forma_Faturamento.SelectedIndex = 4 AndAlso IsNumeric(txt_Mes.Text) Then

            Periodo = $"{Format(Funcoes.Busca_DataHora_Servidor(1), "dd/MM/yyyy")} à {Format(Funcoes.Busca_DataHora_Servidor(1), "dd/MM/yyyy")}"

        End If

        Dim Filtro As String = ""

        Filtro = " WHERE  (CD_CONTRATO> 0) "

        ' In the period text "dd/MM/yyyy à dd/MM/yyyy", the second date starts at character 14.
        ' Mid therefore yields the end date, and only its year is compared with DS_ANO. The month
        ' comes from Ds_Mes, not from txt_Mes.
        Filtro = Filtro & "AND (DS_MES = " & Ds_Mes & ")" & _
                " AND " & "((DS_ANO) >= " & Year(CDate(Format(CDate(Mid(Periodo, 14, 24)), "yyyy-MM-dd"))) & ")"

        With Rs_Sem_Faturamento_Mes
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        End With

        Comando = "SELECT  CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO, CD_VALOR_FIXO, CD_VALOR_VARIAVEL, DS_ORIGEM FROM TBL_CONTRATOS_GESTAO_NOTAS_SERVICOS_FATURADOS " & Filtro

        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Sem_Faturamento_Mes, Comando)

        Comando = String.Empty

        If Rs_Sem_Faturamento_Mes.RecordCount > 0 Then

            While Not Rs_Sem_Faturamento_Mes.EOF

                Status_NF = ""

                ' Busca_Campo_Tabela returns the status as text, so the value is tested for being
                ' non-blank before CDbl. This avoids a conversion error when no note is found.
                Status_NF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Rs_Sem_Faturamento_Mes.Fields("CD_LANCAMENTO_FATURAMENTO").Value, "", "")

                If Not IsDBNull(Status_NF) AndAlso Trim(Status_NF) <> "" AndAlso CDbl(Status_NF) = 2 Then

                    ' Fixed-value rows are matched by CD_VALOR_FIXO and every other origin by
                    ' CD_VALOR_VARIAVEL. In both cases the origin is quoted with single quotes
                    ' doubled.
                    If Rs_Sem_Faturamento_Mes.Fields("DS_ORIGEM").Value = "FIXO" Then
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & Rs_Sem_Faturamento_Mes.Fields("CD_CONTRATO").Value & " AND CD_VALOR_FIXO = " & Rs_Sem_Faturamento_Mes.Fields("CD_VALOR_FIXO").Value & "  AND DS_ORIGEM = '" & Replace(Convert.ToString(Rs_Sem_Faturamento_Mes.Fields("DS_ORIGEM").Value), "'", "''") & "' ")

                    Else
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_CONTRATO = " & Rs_Sem_Faturamento_Mes.Fields("CD_CONTRATO").Value & "  And CD_VALOR_VARIAVEL = " & Rs_Sem_Faturamento_Mes.Fields("CD_VALOR_VARIAVEL").Value & " And DS_ORIGEM =  '" & Replace(Convert.ToString(Rs_Sem_Faturamento_Mes.Fields("DS_ORIGEM").Value), "'", "''") & "' ")
                    End If

                End If

                Rs_Sem_Faturamento_Mes.MoveNext()

            End While

        End If

        Rs_Sem_Faturamento_Mes.Close()
        Rs_Sem_Faturamento_Mes = Nothing


    End Sub

    Private Sub txt_Mes_GotFocus(sender As Object, e As EventArgs) Handles txt_Mes.GotFocus
        Call ComFocus(Me, txt_Mes, "Mês Referente aos Contratos sem Faturamento", 0)
    End Sub

    ''' <summary>
    ''' Shared by txt_Mes and txtAnoSemFaturamento. Each typed character is replaced by the
    ''' character whose code Numeros returns for it.
    ''' </summary>
    Private Sub txt_Mes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Mes.KeyPress, txtAnoSemFaturamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Mes_LostFocus(sender As Object, e As EventArgs) Handles txt_Mes.LostFocus
        Call SemFocus(Me, txt_Mes, 1)
    End Sub

    ''' <summary>
    ''' A non-numeric entry only clears the error icon. A number outside 1 to 12 shows the message,
    ''' empties the box and returns focus to it.
    ''' </summary>
    Private Sub txt_Mes_Validating(sender As Object, e As CancelEventArgs) Handles txt_Mes.Validating
        If IsNumeric(txt_Mes.Text) = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "", ErrorIconAlignment.MiddleLeft)
        ElseIf CDbl(txt_Mes.Text) < 1 Or CDbl(txt_Mes.Text) > 12 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "Valor Inválido. Digite um Mês Válido.", ErrorIconAlignment.MiddleLeft)
            txt_Mes.Text = ""
            txt_Mes.Focus()
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Splits the total of a generated note across the contract's cost items in
    ''' TBL_CONTRATOS_GESTAO_CUSTOS. It writes one TBL_CUSTOS_DESDOBRADOS row per item with origin 2
    ''' and this form's name.
    ''' </summary>
    Private Function DesdobramentoCustoContrato(CodigoContrato As String, CodigoLancamentoNF As String)
        Dim QueryComplemento As New StringBuilder
        Dim Rs_ItensDesdobrado As New ADODB.Recordset
        Dim Query As New StringBuilder

        Try
            ' The note total is the base for every split amount. The contract total counts only
            ' temporary rows marked X_GERAR = 1.
            Dim TotalNotaGerada As Double = ToDouble(Sum_Campo_Tabela("VL_TOTAL", "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {CodigoLancamentoNF} AND CD_EMPRESA = {Codigo_Empresa}"), 0)
            Dim TotalContrato As Double = ToDouble(Sum_Campo_Tabela("VL_TOTAL", "TMP_CONTRATOS_GESTAO", $"CD_CONTRATO = {CodigoContrato} AND X_GERAR = 1"), 0)

            'Apar tir da Versão 3.10.0 as informações dos Descontos e Bonificações não estão sendo apresentados ao usuário na tela de Geração de Nota Fiscal,
            '   pois, após a geração por Serviço do Contrato de Gestão a quantficação dos descontos e bonificações estavam reduzindo o valor da nota fiscal de forma equivocada
            '   visto que as mesmas deveriam reduzir apenas o valor de um determinado Serviço do Contrato de Gestão.
            '   Porém, para fim de cálculo da constituição dos Custos dos Contratos, nessa função é realizado o cálculo levanto em consideração os Descontos e Bonificações dos Contratos.

            Dim DescontoBonificacaoPadrao As Double = ToDouble(Sum_Campo_Tabela("VL_DESCONTO", "TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO", $"CD_CONTRATO = {CodigoContrato} And '{Format(CDate(txt_DtEmissao.Text), "yyyyMMdd HH:mm:ss")}' BETWEEN DT_INICIAL AND DT_FINAL "), 0)
            Dim DescontoBonificacaoPercentual As Double = (ToDouble(Sum_Campo_Tabela("PR_DESCONTO", "TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO", $"CD_CONTRATO = {CodigoContrato} AND '{Format(CDate(txt_DtEmissao.Text), "yyyyMMdd HH:mm:ss")}' BETWEEN DT_INICIAL AND DT_FINAL "), 0) * TotalContrato) / 100

            Rs_ItensDesdobrado.ActiveConnection = ConexaoBd.CnBanco
            Rs_ItensDesdobrado.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            QueryComplemento.Append($"SELECT * FROM TBL_CONTRATOS_GESTAO_CUSTOS WHERE CD_CONTRATO = {CodigoContrato} AND CD_EMPRESA = {Codigo_Empresa} ")
            ' RecordCount is reliable here because the cursor is client-side.
            Rs_ItensDesdobrado.Open(QueryComplemento.ToString, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            QueryComplemento.Clear()

            If Rs_ItensDesdobrado.RecordCount > 0 Then

                While Not Rs_ItensDesdobrado.EOF

                    ' Formatting with "Standard" and converting back rounds to two decimals. For
                    ' example, VL_PERCENTUAL 33.333 on a note of 1000 gives 333.33. The percentage
                    ' is then recomputed from that rounded amount: 333.33 × 100 / 1000 = 33.333,
                    ' stored as 33.33.
                    Dim ValorDesdobrado As Double = Format(CDbl((Rs_ItensDesdobrado.Fields("VL_PERCENTUAL").Value * TotalNotaGerada) / 100), "Standard")
                    Dim PercentualDesdobrado As Double = Format(ValorDesdobrado * 100 / TotalNotaGerada, "Standard")
                    ' The item code is looked up again on each pass, after the previous row's
                    ' insert has run. Each row therefore gets the value Busca_MaxItem returns at
                    ' that moment.
                    Dim CodigoItemDesdobrado As Long = Busca_MaxItem("CD_ITEM", "TBL_CUSTOS_DESDOBRADOS", $"CD_LANCAMENTO = {CodigoLancamentoNF} AND DS_NOME_FORMULARIO = 'FRM_CONTRATOS_GESTAO_GERAR_NOTA_FISCAL' AND CD_ORIGEM = 2")

                    QueryComplemento.Append("INSERT INTO TBL_CUSTOS_DESDOBRADOS (    CD_LANCAMENTO, CD_ORIGEM,        CD_ITEM,                       DS_NOME_FORMULARIO,       CD_USUARIO,     CD_USUARIOAT,       CD_EMPRESA,                             CD_CENTRO_CUSTO,                    DT_LANCAMENTO,                                                    DT_COMPETENCIA,                                        NR_PERCENTUAL,                              VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO,                             CD_OBRA,                          DT_PAGAMENTO,                             CD_CONTA_GERENCIAL,                             CD_ENTIDADE,                             CD_VEICULO) ")
                    ' The Replace pair turns a number formatted with dot thousands and comma
                    ' decimals into a SQL literal, e.g. 1.234,56 becomes 1234.56. The competence
                    ' date uses CONVERT style 103 (dd/mm/yyyy) and keeps the right 7 characters,
                    ' giving mm/yyyy.
                    QueryComplemento.Append($"SELECT            TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,         2, {CodigoItemDesdobrado}, 'FRM_CONTRATOS_GESTAO_GERAR_NOTA_FISCAL', {Codigo_Usuario}, {Codigo_Usuario}, {Codigo_Empresa}, TBL_CONTRATOS_GESTAO_CUSTOS.CD_CENTRO_CUSTO, TBL_NOTAS_FATURAMENTO.DT_EMISSAO, (RIGHT(CONVERT(CHAR(10),TBL_NOTAS_FATURAMENTO.DT_EMISSAO,103),7)), {Replace(Replace(Format(PercentualDesdobrado, "STANDARD"), ".", ""), ",", ".")}, {Replace(Replace(Format(ValorDesdobrado, "STANDARD"), ".", ""), ",", ".")},      GETDATE(),   GETDATE(), TBL_CONTRATOS_GESTAO_CUSTOS.CD_OBRA, TBL_NOTAS_FATURAMENTO.DT_EMISSAO_NFSE, TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTA_GERENCIAL, TBL_CONTRATOS_GESTAO_CUSTOS.CD_ENTIDADE, TBL_CONTRATOS_GESTAO_CUSTOS.CD_VEICULO ")

                    QueryComplemento.Append("FROM TBL_CONTRATOS_GESTAO_CUSTOS ")
                    ' The join is on company only, so the filters below on note launch and cost
                    ' item pin the SELECT to the one note and the current item.
                    QueryComplemento.Append("LEFT JOIN TBL_NOTAS_FATURAMENTO ON (TBL_CONTRATOS_GESTAO_CUSTOS.CD_EMPRESA = TBL_NOTAS_FATURAMENTO.CD_EMPRESA) ")

                    QueryComplemento.Append($"WHERE TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTRATO = {CodigoContrato} ")
                    QueryComplemento.Append($"AND TBL_CONTRATOS_GESTAO_CUSTOS.CD_EMPRESA = {Codigo_Empresa} ")
                    QueryComplemento.Append($"AND TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {CodigoLancamentoNF} ")
                    QueryComplemento.Append($"AND TBL_CONTRATOS_GESTAO_CUSTOS.CD_ITEM = {Rs_ItensDesdobrado.Fields("CD_ITEM").Value} ")

                    ConexaoBd.CnBanco.Execute(QueryComplemento.ToString)
                    QueryComplemento.Clear()

                    Rs_ItensDesdobrado.MoveNext()
                End While

            End If

            Rs_ItensDesdobrado.Close()

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Joins the DS_OBS texts of the discount and bonus rows that are valid on the given date, for
    ''' a comma-separated list of contract codes. Each text is prefixed with a space, and an empty
    ''' string is returned when none match.
    ''' </summary>
    Private Function ObterObservacaoContrato(CodigosContratos As String, DataEmissao As String) As String
        Dim Rs_Observacao As ADODB.Recordset = New ADODB.RecordsetClass()
        Dim Query As New StringBuilder
        Dim QueryComplemento As New StringBuilder

        Try

            Rs_Observacao.ActiveConnection = ConexaoBd.CnBanco
            Rs_Observacao.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            If Rs_Observacao.State = 1 Then Rs_Observacao.Close()

            ' The emission date is written as yyyyMMdd HH:mm:ss, so SQL Server can compare it with
            ' the validity range regardless of the regional date format.
            Query.Append($"SELECT DS_OBS FROM TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO WHERE CD_CONTRATO IN ({CodigosContratos}) AND DS_OBS IS NOT NULL AND '{Format(CDate(DataEmissao), "yyyyMMdd HH:mm:ss")}' BETWEEN DT_INICIAL AND DT_FINAL ")
            Rs_Observacao.Open(Query.ToString, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Query.Clear()

            If Rs_Observacao.RecordCount = 0 Then
                Rs_Observacao.Close()
                Return ""
            End If

            While Not Rs_Observacao.EOF
                QueryComplemento.Append($" {Rs_Observacao.Fields("DS_OBS").Value}")
                Rs_Observacao.MoveNext()
            End While

            Rs_Observacao.Close()
            Dim Observacoes As String = QueryComplemento.ToString
            QueryComplemento.Clear()

            Return Observacoes

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Returns the discount for one fixed service of a contract on the emission date. PR_DESCONTO
    ''' percent is applied to the selected (X_GERAR = 1) line total, and VL_DESCONTO is added. For
    ''' example, 10% over 500 plus 20 gives 70. With no valid rows, it returns 0.
    ''' </summary>
    Private Function RetornarTotalDescontoServicoFixo(CodigoContrato As Long, CodigoValorFixo As Long) As Double
        Dim Query As New StringBuilder
        Dim Rs_Total As ADODB.Recordset = New ADODB.RecordsetClass()
        Dim Valor As Double = 0

        ' Grouping by contract and fixed value folds overlapping discount rows into a single row
        ' with summed percentage and amount.
        Query.Append("SELECT CD_CONTRATO, CD_VALOR_FIXO, SUM(PR_DESCONTO) AS PR_DESCONTO, SUM(VL_DESCONTO) AS VL_DESCONTO ")
        Query.Append("  FROM TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO_SERVICOS_FIXOS ")
        Query.Append($"WHERE CD_CONTRATO = {CodigoContrato} ")
        Query.Append($"  AND CD_VALOR_FIXO = {CodigoValorFixo} ")
        Query.Append($"  AND {FormatStandardDateTime(txt_DtEmissao.Text)} BETWEEN DT_INICIAL AND DT_FINAL ")
        Query.Append("GROUP BY CD_CONTRATO, CD_VALOR_FIXO")

        Try

            Rs_Total.ActiveConnection = ConexaoBd.CnBanco
            Rs_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Rs_Total.Open(Query.ToString, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Query.Clear()

            If Rs_Total.RecordCount > 0 Then
                Dim PercentualDesconto As Double = Rs_Total.Fields("PR_DESCONTO").Value
                Dim TotalLinha As Double = ToDouble(Sum_Campo_Tabela("VL_TOTAL", "SRE_TMP_CONTRATOS_GESTAO", $"CD_CONTRATO = {CodigoContrato} AND CD_VALOR_FIXO = {CodigoValorFixo} AND X_GERAR = 1"), 0)

                Valor = ((PercentualDesconto * TotalLinha) / 100) + CDbl(Rs_Total.Fields("VL_DESCONTO").Value)
            End If

            Return Valor

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        Finally
            ' The Finally block closes the recordset on every path, including the return inside
            ' the Try.
            If Rs_Total.State = 1 Then Rs_Total.Close()
            Rs_Total = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds up the same percentage-plus-amount discount for each contract in the comma-separated
    ''' list. For example, 10% of 1000 plus 50 for one contract, and 5% of 200 plus 0 for another,
    ''' gives 160.
    ''' </summary>
    Private Function RetornarTotalDescontoContratos(CodigosContratos As String) As Double
        Dim TotalDesconto As Double = 0
        Dim Query As New StringBuilder
        Dim Rs_Total As New ADODB.Recordset


        Query.Append("SELECT CD_CONTRATO, SUM(PR_DESCONTO) AS PR_DESCONTO, SUM(VL_DESCONTO) AS VL_DESCONTO ")
        Query.Append("  FROM TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO ")
        Query.Append($"WHERE CD_CONTRATO IN ({CodigosContratos}) ")
        Query.Append($"  AND {FormatStandardDateTime(txt_DtEmissao.Text)} BETWEEN DT_INICIAL AND DT_FINAL ")
        Query.Append("GROUP BY CD_CONTRATO")

        Try

            Rs_Total.ActiveConnection = ConexaoBd.CnBanco
            Rs_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Rs_Total.Open(Query.ToString, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Query.Clear()

            If Rs_Total.RecordCount > 0 Then
                While Not Rs_Total.EOF
                    Dim PercentualDesconto As Double = Rs_Total.Fields("PR_DESCONTO").Value
                    ' Each contract's percentage is applied to its own selected total, not to the
                    ' total of all contracts.
                    Dim TotalContrato As Double = ToDouble(Sum_Campo_Tabela("VL_TOTAL", "SRE_TMP_CONTRATOS_GESTAO", $"CD_CONTRATO = {Rs_Total.Fields("CD_CONTRATO").Value} And X_GERAR = 1"), 0)
                    Dim ValorTotal As Double = ((PercentualDesconto * TotalContrato) / 100) + CDbl(Rs_Total.Fields("VL_DESCONTO").Value)

                    TotalDesconto += ValorTotal

                    Rs_Total.MoveNext()
                End While
            End If

            Return TotalDesconto

        Catch ex As Exception
            Call Trata_Erros($"{ex.Message} {vbNewLine} Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        Finally
            If Rs_Total.State > 0 Then Rs_Total.Close()
            Rs_Total = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The best due-day label and box are shown only for option index 0 and hidden for every other
    ''' option.
    ''' </summary>
    Private Sub cbxVencimentoFixoVariavel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxVencimentoFixoVariavel.SelectedIndexChanged
        labelTMelhorDiaVencimento.Visible = cbxVencimentoFixoVariavel.SelectedIndex = 0
        txtMelhorDiaVencimento.Visible = cbxVencimentoFixoVariavel.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' An empty message clears the error icon. The numeric check runs first and short-circuits, so
    ''' the range comparisons only run on numeric text, and the 1 and 31 limits are inclusive.
    ''' </summary>
    Private Sub txtMelhorDiaVencimento_Validating(sender As Object, e As CancelEventArgs) Handles txtMelhorDiaVencimento.Validating
        Dim ErroTentativas As String = If(IsNumeric(txtMelhorDiaVencimento.Text) AndAlso txtMelhorDiaVencimento.Text >= 1 AndAlso txtMelhorDiaVencimento.Text <= 31, "", "Valor Informado Inválido, o valor deve estar entre 1 e 31")

        Provider_Erro(frm_Principal.ErrorProvider, txtMelhorDiaVencimento, ErroTentativas, ErrorIconAlignment.MiddleLeft)
    End Sub
End Class
