Imports System.Reflection
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Enums

Partial Public Module Funcoes
#Region "Notas Fiscais de Serviço (NFSe) - dados auxiliares"

    ''' <summary>
    ''' Municipal taxation code configured for the service in the logged branch
    ''' (TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL.DS_CODIGO_TRIBUTACAO_NFSE); empty when none, and
    ''' the note then uses the computed code.
    ''' </summary>
    Public Function BuscarTributacaoServicoFilial(ByVal codigoServico As Object) As String
        If Not IsNumeric(codigoServico) Then Return String.Empty
        Dim valor = Busca_Valor_Parametros("SELECT TOP 1 DS_CODIGO_TRIBUTACAO_NFSE FROM DBO.TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL " &
                                           "WHERE CD_SERVICO = ? AND CD_FILIAL = ? AND ISNULL(DS_CODIGO_TRIBUTACAO_NFSE, '') <> '' ORDER BY CD_ITEM",
                                           CLng(codigoServico), CLng(Codigo_Filial))
        Return Trim(Convert.ToString(valor))
    End Function

    ''' <summary>ISSQN taxation of the note's service item: NR_TRIBUTACAO_ISSQN of the item's nature (TBL_CME), as frm_CME stores it.</summary>
    Public Function GetTributacaoIssqn(ByVal codigoLancamento As Object, ByVal codigoItem As Object) As String
        If Not IsNumeric(codigoLancamento) OrElse Not IsNumeric(codigoItem) Then Return String.Empty
        Dim valor = Busca_Valor_Parametros("SELECT C.NR_TRIBUTACAO_ISSQN FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS S " &
                                           "INNER JOIN DBO.TBL_CME C ON C.CD_CME = S.CD_CME WHERE S.CD_LANCAMENTO = ? AND S.CD_ITEM = ?",
                                           CLng(codigoLancamento), CLng(codigoItem))
        Return Trim(Convert.ToString(valor))
    End Function

    ''' <summary>
    ''' Fiscal code of the service provision (CFPS) of the note's item: the service CFOP of the item's
    ''' nature (TBL_CME.CD_CFOP_SERVICO → TBL_CFOP), the in-state one when the customer is in the
    ''' branch's state and the out-of-state one otherwise, digits only ("5.933" gives 5933); 0 when
    ''' the nature has none.
    ''' </summary>
    Public Function GetCodigoCfop(ByVal codigoLancamento As Object, ByVal codigoItem As Object) As Integer
        If Not IsNumeric(codigoLancamento) OrElse Not IsNumeric(codigoItem) Then Return 0

        Dim cfop As ADODB.Recordset = Nothing
        Try
            cfop = Executar_Consulta("SELECT F.DS_CFOP_DENTRO, F.DS_CFOP_FORA FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS S " &
                                     "INNER JOIN DBO.TBL_CME C ON C.CD_CME = S.CD_CME " &
                                     "INNER JOIN DBO.TBL_CFOP F ON F.CD_CFOP = C.CD_CFOP_SERVICO " &
                                     "WHERE S.CD_LANCAMENTO = ? AND S.CD_ITEM = ?", CLng(codigoLancamento), CLng(codigoItem))
            If cfop.EOF Then Return 0

            Dim dentroDoEstado As Boolean = Busca_UF_Cliente(codigoLancamento) = Busca_UF_Filial(codigoLancamento)
            Dim texto As String = Convert.ToString(cfop.Fields(If(dentroDoEstado, "DS_CFOP_DENTRO", "DS_CFOP_FORA")).Value)
            Dim digitos As String = New String(texto.Where(Function(c) Char.IsDigit(c)).ToArray())
            Return If(digitos = "", 0, CInt(digitos))
        Finally
            If cfop IsNot Nothing AndAlso cfop.State = ADODB.ObjectStateEnum.adStateOpen Then cfop.Close()
        End Try
    End Function

    ''' <summary>State (UF) of the branch that issues the note: the provider of the service.</summary>
    Public Function ObterUFPrestadorServicoNota(ByVal codigoLancamento As Object) As String
        Return Busca_UF_Filial(codigoLancamento)
    End Function

    ''' <summary>
    ''' City code (CD_RAIS, IBGE) of the branch that issues the note: note → branch → branch entity
    ''' → city, as frm_Servicos finds the branch city; "0" when unknown.
    ''' </summary>
    Public Function ObterCodigoRaisPrestadorServicoNota(ByVal codigoLancamento As Object) As String
        If Not IsNumeric(codigoLancamento) Then Return "0"
        Dim valor = Busca_Valor_Parametros("SELECT C.CD_RAIS FROM DBO.TBL_NOTAS_FATURAMENTO N " &
                                           "INNER JOIN DBO.TBL_EMPRESAS_FILIAIS F ON F.CD_FILIAL = N.CD_FILIAL AND F.CD_EMPRESA = N.CD_EMPRESA " &
                                           "INNER JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ENTIDADE " &
                                           "INNER JOIN DBO.TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE " &
                                           "WHERE N.CD_LANCAMENTO = ?", CLng(codigoLancamento))
        Dim texto As String = Trim(Convert.ToString(valor))
        Return If(IsNumeric(texto), texto, "0")
    End Function

    ''' <summary>
    ''' Payment condition of the note for ISS ONLINE: its instalments (TBL_NOTAS_FATURAMENTO_PARCELAS)
    ''' with number, due date and value; cash (one condition, no instalment) when it has none.
    ''' </summary>
    Public Function GerarPropriedadeParcelaDataVencimento(ByVal codigoLancamento As Object) As List(Of CondicaoPagamento)
        Dim condicao As New CondicaoPagamento With {.Parcelas = New List(Of ParcelaNota)}
        If IsNumeric(codigoLancamento) Then
            Dim parcelas As ADODB.Recordset = Executar_Consulta("SELECT NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE CD_LANCAMENTO = ? ORDER BY NR_PARCELA", CLng(codigoLancamento))
            Do While Not parcelas.EOF
                condicao.Parcelas.Add(New ParcelaNota With {
                    .NumeroParcela = CInt(parcelas.Fields("NR_PARCELA").Value),
                    .DataVencimento = CDate(parcelas.Fields("DT_VENCIMENTO").Value),
                    .Valor = CDec(parcelas.Fields("VL_PARCELA").Value)})
                parcelas.MoveNext()
            Loop
            parcelas.Close()
        End If
        condicao.QuantidadeParcelas = condicao.Parcelas.Count
        condicao.TipoCondicaoPagamento = If(condicao.Parcelas.Count = 0, TipoCondicaoPagamento.AVista, TipoCondicaoPagamento.APrazo)
        Return New List(Of CondicaoPagamento) From {condicao}
    End Function

#End Region
End Module
