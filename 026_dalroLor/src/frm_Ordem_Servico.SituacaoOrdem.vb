''' <summary>
''' The order's situation along the company's flowchart (TBL_EMPRESAS_FLUXOGRAMA_SITUACOES), as the
''' quotations move theirs (Procedures.AtualizarSituacaoOrcamento / Voltar_Situacao_Orcamento): forward
''' to the next stage, or back to the first one. The situation is CD_STATUS_SITUACAO of
''' TBL_ORDEM_SERVICO, described in TBL_STATUS_ORDEM_SERVICO; every move is logged on the order.
''' </summary>
Partial Public Class frm_Ordem_Servico

    ''' <summary>
    ''' Moves order CodigoOrdem from CodigoStatus to ProximoStatus (the status of the next flowchart
    ''' stage, after OrdemStatus) once the user confirms. True when the order was updated.
    ''' </summary>
    Private Function AtualizaSituacaoOrdem(ByVal NomeFormulario As String, ByVal CodigoOrdem As Long, ByVal CodigoStatus As Long,
                                           ByVal NomeCliente As String, ByVal OrdemStatus As String, ByVal ProximoStatus As String) As Boolean
        Try
            If Not IsNumeric(OrdemStatus) OrElse Not IsNumeric(ProximoStatus) OrElse CLng(ProximoStatus) <= 0 Then
                MsgBox("Não Existe Próxima Situação no Fluxograma da Empresa para a Situação Atual da Ordem.", vbExclamation, My.Application.Info.Title)
                Return False
            End If
            If MsgBox($"Confirma Atualizar Status da Ordem de Serviço Nr.: {CodigoOrdem}?{vbCrLf}{vbCrLf}CLIENTE: {NomeCliente}", vbQuestion + vbYesNo, My.Application.Info.Title) <> vbYes Then
                Return False
            End If
            Return Gravar_Situacao_Ordem(CodigoOrdem, CodigoStatus, CLng(ProximoStatus))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves order CodigoOrdem back to the status of the flowchart's first stage once the user
    ''' confirms; an order already at the first stage (or outside the flowchart) stays. True when the
    ''' order was updated.
    ''' </summary>
    Private Function VoltarSituacaoOrdem(ByVal CodigoOrdem As Long, ByVal CodigoStatus As Long, ByVal NomeCliente As String) As Boolean
        Try
            Dim Item_Atual As Object = Valor_Consulta_Situacao("SELECT CD_ITEM FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = ? AND CD_STATUS = ?",
                                                              CLng(Codigo_Empresa), CodigoStatus)
            If Not IsNumeric(Item_Atual) OrElse CLng(Item_Atual) <= 1 Then Return False

            Dim Status_Primeiro As Object = Valor_Consulta_Situacao("SELECT CD_STATUS FROM DBO.TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = ? AND CD_ITEM = ?",
                                                                   CLng(Codigo_Empresa), 1L)
            If Not IsNumeric(Status_Primeiro) Then Return False

            If MsgBox($"Confirma Voltar a Situação da Ordem de Serviço Nr.: {CodigoOrdem}?{vbCrLf}{vbCrLf}CLIENTE: {NomeCliente}", vbQuestion + vbYesNo, My.Application.Info.Title) <> vbYes Then
                Return False
            End If
            Return Gravar_Situacao_Ordem(CodigoOrdem, CodigoStatus, CLng(Status_Primeiro))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    Private Function Gravar_Situacao_Ordem(ByVal CodigoOrdem As Long, ByVal StatusAnterior As Long, ByVal NovoStatus As Long) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação da Ordem de Serviço."
        Application.DoEvents()

        Executar_Consulta("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS_SITUACAO = ? WHERE CD_ORDEM = ?", NovoStatus, CodigoOrdem)
        GravarMD5($"CD_ORDEM = {CodigoOrdem}", "TBL_ORDEM_SERVICO", "")
        Gravar_Log_Manual(CodigoOrdem, "TBL_ORDEM_SERVICO", "txt_Status_Situacao", CStr(NovoStatus), CStr(StatusAnterior), Me)

        Dim Descricao As Object = Valor_Consulta_Situacao("SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = ?", NovoStatus)
        frm_Principal.st_Status.Text = "Pronto."
        MsgBox($"Situação da Ordem de Serviço Atualizada com Sucesso.{vbCrLf}Situação Atual: {If(Descricao, "")}", vbInformation, My.Application.Info.Title)
        Return True
    End Function

    ''' <summary>The first column of the first row (values in the "?" marks), or Nothing with no row or a null value.</summary>
    Private Shared Function Valor_Consulta_Situacao(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Object
        Dim Rst As ADODB.Recordset = Executar_Consulta(Sql, Valores)
        Dim Valor As Object = Nothing
        If Not Rst.EOF AndAlso Not IsDBNull(Rst.Fields(0).Value) Then Valor = Rst.Fields(0).Value
        Rst.Close()
        Return Valor
    End Function

End Class
