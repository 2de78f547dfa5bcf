' Validates the report's date range, turns the form's filters into a SQL WHERE clause, refills the
' current user's rows of the TMP_FATURAMENTO work table from the branch billing query, and then
' opens the report. Validation runs first and stops the run when any field is flagged on the
' shared error provider. FiltroCodigosNumericos turns semicolon-separated code lists into OR
' chains of numeric comparisons. The delete, the insert and the Relatorio call run in that order,
' so the report is opened only after this run's rows are in place.
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports QIntegradorBDE
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Extensoes

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

#Region "MonstarPesquisa"

    Private Sub FaturamentoFilialMod2()

        If IsDate(txt_DtInicial.Text) = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        End If

        If IsDate(txt_DtFinal.Text) = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
        End If

        ' CDate would fail on text that isn't a date, so the order check runs only when both
        ' fields hold dates.
        If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
            If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        ' Any flag left by the checks above stops the run before the database is touched. The user
        ' is warned and focus moves to a flagged field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        Dim sCriterio = New StringBuilder


        sCriterio.AppendLine("TBL_NOTAS_FATURAMENTO.CD_STATUS = 2")

        ' Index 0 filters by emission date, 1 by exit date, and anything else by competence date.
        ' Both ends of the range are inclusive, and dates are sent as yyyy-MM-dd text read by
        ' CONVERT style 102.
        If cmb_Data_Filtrar.SelectedIndex = 0 Then
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO.DT_EMISSAO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd"))))
        ElseIf cmb_Data_Filtrar.SelectedIndex = 1 Then
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO.DT_SAIDA BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd"))))
        Else
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO.DT_COMPETENCIA >= CONVERT(DATETIME, '{0}', 102)) AND (DT_COMPETENCIA <= CONVERT(DATETIME, '{1}', 102))", Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd"))))
        End If


        ' Each optional filter is added only when its box is not blank. For example, "3;7" becomes
        ' AND (TBL_NOTAS_FATURAMENTO.CD_EMPRESA = 3 OR TBL_NOTAS_FATURAMENTO.CD_EMPRESA = 7).
        If Not Trim(ed_Empresa.Text) = "" Then
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO.CD_EMPRESA = {0})", FiltroCodigosNumericos(ed_Empresa.Text, "TBL_NOTAS_FATURAMENTO.CD_EMPRESA"))))
        End If

        If Not Trim(ed_Filial.Text) = "" Then
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO.CD_FILIAL = {0})", FiltroCodigosNumericos(ed_Filial.Text, "TBL_NOTAS_FATURAMENTO.CD_FILIAL"))))
        End If

        If Not Trim(txt_Entidade.Text) = "" Then
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO.CD_CLIENTE = {0})", FiltroCodigosNumericos(txt_Entidade.Text, "TBL_NOTAS_FATURAMENTO.CD_CLIENTE"))))

        End If

        If Not Trim(txt_Servico.Text) = "" Then
            ' This column belongs to the services table, so it resolves only if the query from
            ' MontarPesquisaRelatorioFaturamentoFilial includes that table.
            sCriterio.AppendLine((String.Format("AND (TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO = {0})", FiltroCodigosNumericos(txt_Servico.Text, "TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO"))))
        End If

        ' Clears only this user's earlier rows, so repeated runs don't pile up and other users'
        ' work rows stay untouched.
        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("DELETE FROM TMP_FATURAMENTO WHERE CD_USUARIO = {0}", Codigo_Usuario))

        ' INSERT ... SELECT pairs columns by position, so the query must yield these columns in
        ' this order. It must also end where a WHERE clause can follow, because the criteria are
        ' appended in parentheses.
        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando("INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,          CD_ID_ITEM, CD_CONVENIO_LANCAMENTO, CD_ENTIDADE_AUTORIZADA, CD_STATUS, DS_STATUS, CD_FORNECEDOR_PRINCIPAL, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, DT_SAIDA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_QUANTIDADE_PESO,        NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, NR_ORDEM_CARREGAMENTO, DS_OBS, DS_MOTIVO_CANCELAMENTO, VL_FRETE_FOB, PR_DESCONTO_FINANCEIRO, AL_ISS, VL_BASE_ISS, VL_ISS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RETENCOES, VL_DESCONTO,         VL_DESCONTO_ITEM, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO,  DS_ORIGEM, CD_CLASSIFICACAO, CD_ESTADO_ENTIDADE, CD_OBRA, VL_FCP_ST, DT_EMISSAO_NFSE, NR_NUMERO_NFSE, DT_HORA_LCTO, CD_SERIE_NF, NR_CPFCNPJ, DS_CLIENTE, DS_FORMA_PAGAMENTO, DT_VENCIMENTO, DS_USUARIO, CD_CONTRATO, DS_CARTEIRA) " + String.Format("{0} WHERE ({1})", MontarPesquisaRelatorioFaturamentoFilial(), sCriterio.ToString))

        Relatorio()

    End Sub

    ''' <summary>
    ''' Entries that are not numbers are skipped. For example, " 3; x;7" with field F gives "3 OR F
    ''' = 7", which the caller places after "F = ". When nothing parses, it returns NULL, so the
    ''' clause still ends in a complete comparison.
    ''' </summary>
    Private Shared Function FiltroCodigosNumericos(ByVal sCodigos As String, ByVal sCampo As String) As String
        Dim lCodigos As New List(Of String)
        For Each sCodigo As String In Split(sCodigos, ";")
            Dim nCodigo As Long
            If Long.TryParse(Trim(sCodigo), nCodigo) Then lCodigos.Add(nCodigo.ToString())
        Next
        If lCodigos.Count = 0 Then Return "NULL"
        Return Join(lCodigos.ToArray(), " OR " & sCampo & " = ")
    End Function
#End Region

End Class
