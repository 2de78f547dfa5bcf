' Two members of the simplified billing-note form connect its screen to the business layer.
' Carrega_Totais_NF queries the note's summed values by launch code and stores them in form fields
' and text boxes. It also totals the per-item FCP ST value, then calls CalcularTotalMoeda and
' Formata_Campos. PreencherObjetoValidarFormaPagamento builds a NotaFiscal from text boxes and
' form fields for payment-method validation, so its product and service values are whatever
' Carrega_Totais_NF last loaded.
Imports System.Text
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preencher o objeto lançamento para poder usar nas validações BLL.
    ''' </summary>
    Public Function PreencherObjetoValidarFormaPagamento() As RetornoValidacaoFormaPagamento

        Dim _lancamento = New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal

        ' CDbl throws on a discount text it cannot convert, and this method has no handler, so the
        ' exception reaches the caller.
        _lancamento.ValorDesconto = CDbl(txt_VlDesconto.Text)

        ' A non-numeric customer code becomes 0; a numeric one is passed as text and converted by
        ' the assignment.
        _lancamento.CodigoEntidade = If(IsNumeric(txt_Cliente.Text) = True, txt_Cliente.Text, 0)

        ' These values are the VL_MATERIAIS and VL_SERVICOS sums loaded by Carrega_Totais_NF; if
        ' that has not run, the fields keep their earlier values.
        _lancamento.ValorMateriais = _valorProdutos
        _lancamento.ValorServicos = _valorServicos

        _lancamento.CodigoEmpresa = Codigo_Empresa
        _lancamento.CodigoFilial = Codigo_Filial
        ' Unlike the customer and launch codes, the payment-method code has no numeric check, so
        ' blank or non-numeric text makes Convert.ToInt32 throw.
        _lancamento.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)

        ' A non-numeric launch code gives Codigo 0.
        _lancamento.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        ' The validation service is kept in a form field, not in the returned object, so later
        ' validation calls on the form use this note.
        _lancamentoValidacoes = New LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Faturamento, _lancamento)

        Dim retorno As New RetornoValidacaoFormaPagamento
        retorno.Lancamento = _lancamento
        retorno.OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Faturamento
        retorno.CodigoUsuarioLogado = Codigo_Usuario
        ' The origin is always Faturamento and the operation always Inclusao, whatever Codigo
        ' holds.
        retorno.Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao

        Return retorno

    End Function


    Private Sub Carrega_Totais_NF()

        Try

            Dim varSQL As New Text.StringBuilder

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            System.Windows.Forms.Application.DoEvents()

            ' The same recordset object is reused on every call, so it is closed first if it is
            ' still open.
            If TbNotaFaturamento_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbNotaFaturamento_Total.Close()

            ' ISNULL turns each null sum into 0. The GROUP BY on a single launch code yields at
            ' most one row, and no row at all when the launch has no notes.
            varSQL.AppendLine("SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF), 0) AS VL_TRIBUTOS_NF,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_ICMS_TOTAL_NF),0) AS VL_ICMS_TOTAL_NF,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_PRE_EMPREGO),0) AS VL_PRE_EMPREGO, ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS,")
            varSQL.AppendLine("ISNULL(SUM(VL_DESCONTO_SERVICOS),0) AS VL_DESCONTO_SERVICOS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_DESCONTO_PIS_COFINS),0) AS VL_DESCONTO_PIS_COFINS,")
            varSQL.AppendLine("ISNULL(SUM(VL_PRODUTOS),0) AS VL_MATERIAIS, ISNULL(SUM(VL_IMPOSTO_RETIDO_SERVICOS),0) AS VL_RETENCOES, ISNULL(SUM(VL_IMPOSTO_RETIDO_PRODUTOS),0) AS VL_RETENCOES_PRODUTOS,")
            varSQL.AppendLine("ISNULL(SUM(VL_SERVICOS),0) AS VL_SERVICOS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_ICMS),0) AS VL_BASE_ICMS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_ICMS),0) AS VL_ICMS, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IPI),0) AS VL_IPI, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TOTAL),0) AS VL_TOTAL, ISNULL(SUM(VL_MATERIAIS_CONTRATO),0) AS VL_MATERIAIS_CONTRATO,")

            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF_FEDERAL), 0) AS VL_TRIBUTOS_NF_FEDERAL, ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF_ESTADUAL), 0) AS VL_TRIBUTOS_NF_ESTADUAL,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_TRIBUTOS_NF_MUNICIPAL), 0) AS VL_TRIBUTOS_NF_MUNICIPAL,")

            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IMPOSTO_SELETIVO), 0) AS VL_IMPOSTO_SELETIVO,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IBS_MUNICIPAL), 0) AS VL_IBS_MUNICIPAL,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_IBS_ESTADUAL), 0) AS VL_IBS_ESTADUAL,")
            varSQL.AppendLine("ISNULL(SUM(TBL_NOTAS_FATURAMENTO.VL_CBS), 0) AS VL_CBS")
            varSQL.AppendLine("FROM DBO.TBL_NOTAS_FATURAMENTO")
            ' Val reads the leading number of the label text, so "123abc" gives 123 and
            ' non-numeric text gives 0.
            varSQL.AppendLine(String.Format("WHERE (TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {0})", CLng(Val(lbl_Cod.Text))))
            varSQL.AppendLine("group by TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbNotaFaturamento_Total, varSQL.ToString())
            TbNotaFaturamento_Total.Requery()

            Dim vl_imposto_seletivo = TbNotaFaturamento_Total.Fields("VL_IMPOSTO_SELETIVO").Value
            Dim vl_ibs_municipal = TbNotaFaturamento_Total.Fields("VL_IBS_MUNICIPAL").Value
            Dim vl_ibs_estadual = TbNotaFaturamento_Total.Fields("VL_IBS_ESTADUAL").Value
            Dim vl_cbs = TbNotaFaturamento_Total.Fields("VL_CBS").Value

            ' The reform-tax totals are shown directly in their edit boxes; the other sums below
            ' go into form fields.
            ed_ValorImpostoSeletivo.Text = vl_imposto_seletivo
            ed_ValorIbsMunicipal.Text = vl_ibs_municipal
            ed_ValorIbsEstadual.Text = vl_ibs_estadual
            ed_ValorCbs.Text = vl_cbs

            Vl_Desconto_Itens = TbNotaFaturamento_Total.Fields("VL_DESCONTO_ITENS").Value
            Vl_Desconto_Servicos = TbNotaFaturamento_Total.Fields("VL_DESCONTO_SERVICOS").Value

            _valorBaseIcms = TbNotaFaturamento_Total.Fields("VL_BASE_ICMS").Value
            _valorBaseIcmsSubst = TbNotaFaturamento_Total.Fields("VL_BASE_ICMS_SUBST").Value
            _valorIcms = TbNotaFaturamento_Total.Fields("Vl_ICMS").Value
            _valorBaseIcmsSubst = TbNotaFaturamento_Total.Fields("Vl_ICMS_SUBST").Value
            _valorIpi = TbNotaFaturamento_Total.Fields("Vl_IPI").Value

            _valorProdutos = TbNotaFaturamento_Total.Fields("VL_MATERIAIS").Value
            _valorServicos = TbNotaFaturamento_Total.Fields("VL_SERVICOS").Value

            ' The approximate tax value adds the general, federal, state and municipal columns,
            ' e.g. 10 + 5 + 3 + 2 = 20.
            _valorAproximadoTributos = TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF").Value + TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF_FEDERAL").Value + TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF_ESTADUAL").Value + TbNotaFaturamento_Total.Fields("VL_TRIBUTOS_NF_MUNICIPAL").Value
            ed_vlTotalNf.Text = TbNotaFaturamento_Total.Fields("VL_TOTAL").Value
            _numeroItens = TbNotaFaturamento_Total.Fields("NR_ITENS").Value
            _valorRetencoes = TbNotaFaturamento_Total.Fields("VL_RETENCOES").Value
            _valorRetencoesProdutos = TbNotaFaturamento_Total.Fields("VL_RETENCOES_PRODUTOS").Value

            ' The total discount combines item, service and PIS/COFINS discounts with the
            ' note-level discount typed on the form, e.g. 10 + 5 + 2 + 3 = 20.
            _valorTotalDescontos = CDbl(TbNotaFaturamento_Total.Fields("VL_DESCONTO_ITENS").Value) + TbNotaFaturamento_Total.Fields("VL_DESCONTO_SERVICOS").Value + CDbl(TbNotaFaturamento_Total.Fields("VL_DESCONTO_PIS_COFINS").Value) + CDbl(txt_VlDesconto.Text)
            _valorTotalMateriasContrato = TbNotaFaturamento_Total.Fields("VL_MATERIAIS_CONTRATO").Value

            Vl_Pre_Emprego = TbNotaFaturamento_Total.Fields("VL_PRE_EMPREGO").Value
            Vl_ICMS_Total_NF = TbNotaFaturamento_Total.Fields("VL_ICMS_TOTAL_NF").Value

            ' FCP ST is summed from the item table, not the note table, and is read as a Double
            ' defaulting to 0 when null.
            _valorFcpSt = retornarValorConsulta(Of Double)(String.Format("SELECT ISNULL(SUM(TBL_NOTAS_FATURAMENTO_ITENS.VL_FCP_ST),0) FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO =  {0})", CLng(Val(lbl_Cod.Text))), 0, False)

            ' CalcularTotalMoeda and then Formata_Campos run only after every total field above is
            ' filled.
            CalcularTotalMoeda()

            Formata_Campos()

        Catch Exception As Exception

            ' Any failure is passed to Trata_Erros with the method name, so the partly updated
            ' fields stay as they are.
            Trata_Erros(Exception.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
