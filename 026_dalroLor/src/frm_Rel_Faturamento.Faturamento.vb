' Builds the SQL conditions of the billing report from the screen's period, date kind and code
' filters, and uses them to refill the current user's temporary billing rows before the report
' opens. Faturamento first validates the two dates and stops while any error mark is set. It then
' deletes this user's rows and runs one insert whose WHERE part comes from Criterio_Faturamento:
' with a table prefix for the branch query, and with none for the grouped query. The delete must
' come before the insert, or rows of an earlier run would be mixed with the new ones.
Imports System.Text
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The conditions of the period and filters on the finished notes, as FaturamentoFilialMod2 builds
    ''' them; Prefixo is the table of the columns ("" when the query exposes them unqualified).
    ''' </summary>
    Private Function Criterio_Faturamento(ByVal Prefixo As String) As String
        ' The conditions are joined by line breaks, and each one after the first starts with AND,
        ' so the text can follow WHERE directly or sit inside parentheses.
        Dim sCriterio = New StringBuilder
        sCriterio.AppendLine(Prefixo & "CD_STATUS = 2")
        ' The date combo chooses the column: index 0 is the issue date, 1 the exit date, and any
        ' other index the competence date. CDate reads the text in the current culture and throws
        ' on text that is not a date, so both fields must be validated first, as Faturamento does;
        ' the dates are then written as yyyy-MM-dd text.
        If cmb_Data_Filtrar.SelectedIndex = 0 Then
            sCriterio.AppendLine(String.Format("AND ({0}DT_EMISSAO BETWEEN CONVERT(DATETIME, '{1}', 102) AND CONVERT(DATETIME, '{2}', 102))", Prefixo, Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
        ElseIf cmb_Data_Filtrar.SelectedIndex = 1 Then
            sCriterio.AppendLine(String.Format("AND ({0}DT_SAIDA BETWEEN CONVERT(DATETIME, '{1}', 102) AND CONVERT(DATETIME, '{2}', 102))", Prefixo, Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
        Else
            sCriterio.AppendLine(String.Format("AND ({0}DT_COMPETENCIA BETWEEN CONVERT(DATETIME, '{1}', 102) AND CONVERT(DATETIME, '{2}', 102))", Prefixo, Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")))
        End If
        ' A blank code field adds no condition. FiltroCodigosNumericos gets the typed text and the
        ' qualified column name, and whatever it returns is placed after "column =" inside the
        ' parentheses.
        If Not Trim(ed_Empresa.Text) = "" Then
            sCriterio.AppendLine(String.Format("AND ({0}CD_EMPRESA = {1})", Prefixo, FiltroCodigosNumericos(ed_Empresa.Text, Prefixo & "CD_EMPRESA")))
        End If
        If Not Trim(ed_Filial.Text) = "" Then
            sCriterio.AppendLine(String.Format("AND ({0}CD_FILIAL = {1})", Prefixo, FiltroCodigosNumericos(ed_Filial.Text, Prefixo & "CD_FILIAL")))
        End If
        If Not Trim(txt_Entidade.Text) = "" Then
            sCriterio.AppendLine(String.Format("AND ({0}CD_CLIENTE = {1})", Prefixo, FiltroCodigosNumericos(txt_Entidade.Text, Prefixo & "CD_CLIENTE")))
        End If
        Return sCriterio.ToString
    End Function

    ''' <summary>
    ''' Validates the period and refills this user's billing rows: TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO
    ''' for the grouped portfolio and payment-method layouts, TMP_FATURAMENTO otherwise. X_Relatorio
    ''' also opens the report; the goals report calls it with False to refresh the billing rows its
    ''' analysis layouts read.
    ''' </summary>
    Private Sub Faturamento(ByVal X_Relatorio As Boolean)

        ' Each invalid date gets its own mark, and nothing exits early here, so both missing dates
        ' are flagged in one pass.
        If IsDate(txt_DtInicial.Text) = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
        End If
        If IsDate(txt_DtFinal.Text) = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
        End If
        ' The order check runs only when both texts are dates, since CDate would throw otherwise;
        ' when the end comes before the start, the mark goes on the start date field.
        If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
            If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
        ' When the check of the main form's error provider returns True, the user is warned, focus
        ' moves to a marked field, and nothing is deleted or reported.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' The layout text picks the target table. Both grouped layouts share one builder, which is
        ' told by a Boolean whether this is the portfolio layout, and they get the criterion with
        ' no prefix.
        Select Case cmb_Layout.Text
            Case "Carteira - Agrup.", "Forma de Pagamento - Agrup."
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("DELETE FROM TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO WHERE CD_USUARIO = {0}", Codigo_Usuario))
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(MontarPesquisaRelatorioFaturamentoCarteiraAgrupada(cmb_Layout.Text = "Carteira - Agrup.", Criterio_Faturamento(""), ""))
            Case Else
                ' The column list of this insert is fixed here and must match, in count and order,
                ' the columns selected by MontarPesquisaRelatorioFaturamentoFilial. Its query is
                ' followed by the criterion qualified with TBL_NOTAS_FATURAMENTO.
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("DELETE FROM TMP_FATURAMENTO WHERE CD_USUARIO = {0}", Codigo_Usuario))
                RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando("INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,          CD_ID_ITEM, CD_CONVENIO_LANCAMENTO, CD_ENTIDADE_AUTORIZADA, CD_STATUS, DS_STATUS, CD_FORNECEDOR_PRINCIPAL, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, DT_SAIDA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_QUANTIDADE_PESO,        NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, NR_ORDEM_CARREGAMENTO, DS_OBS, DS_MOTIVO_CANCELAMENTO, VL_FRETE_FOB, PR_DESCONTO_FINANCEIRO, AL_ISS, VL_BASE_ISS, VL_ISS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RETENCOES, VL_DESCONTO,         VL_DESCONTO_ITEM, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO,  DS_ORIGEM, CD_CLASSIFICACAO, CD_ESTADO_ENTIDADE, CD_OBRA, VL_FCP_ST, DT_EMISSAO_NFSE, NR_NUMERO_NFSE, DT_HORA_LCTO, CD_SERIE_NF, NR_CPFCNPJ, DS_CLIENTE, DS_FORMA_PAGAMENTO, DT_VENCIMENTO, DS_USUARIO, CD_CONTRATO, DS_CARTEIRA) " + String.Format("{0} WHERE ({1})", MontarPesquisaRelatorioFaturamentoFilial(), Criterio_Faturamento("TBL_NOTAS_FATURAMENTO.")))
        End Select

        ' This is called last, so the report opens over the rows just written; with False the
        ' method ends once the table is refilled.
        If X_Relatorio Then Relatorio()

    End Sub

End Class
