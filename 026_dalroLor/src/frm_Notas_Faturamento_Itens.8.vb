' Manages the item list of a billing note and keeps it in step with the parent form
' frm_Notas_Faturamento. Carrega_Dados_Cabecalho copies the header values, including the launch
' number into ed_Lancamento. Carrega_Totais_Itens runs an aggregate query filtered by that number,
' so the header must be loaded before totals are first read. The TbNotaFaturamento_Total recordset
' is opened once and then requeried on later calls. Get_Venda_Ordem enables or disables the
' venda-ordem controls from a TBL_CME flag, and every method sends exceptions to Trata_Erros along
' with its own name.
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' True only when BuscarControleArmamento returns exactly 2 for the product code typed in
    ''' txt_Produto; any other return value hides the field.
    ''' </summary>
    Private Function ValidarVisibilidadeCampoArmamento() As Boolean
        Return _buscarRegistroArmamento.BuscarControleArmamento(txt_Produto.Text) = 2
    End Function

    Private Sub Get_Venda_Ordem()
        Try
            ' The IsNumeric check keeps non-numeric or empty text out of the WHERE clause built
            ' below, and sends those cases to the disabled branch.
            If IsNumeric(txt_CME.Text) Then
                st_Status.Text = "Aguarde... Pesquisando se Natureza Gera Venda Ordem."
                ' Lets the status text repaint before the blocking database lookup.
                Application.DoEvents()
                ' Reads X_VENDA_ORDEM for this CME. If CBool cannot convert the result, control
                ' jumps to the Catch, and the status keeps its "Aguarde..." text.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_VENDA_ORDEM", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")) Then
                    txt_Entidade_Venda_Ordem.Enabled = True
                    lbl_Entidade_Venda_Ordem.Enabled = True
                    btn_Entidade_Venda_Ordem.Enabled = True
                    lab_Entidade_Venda_Ordem.Enabled = True
                Else
                    txt_Entidade_Venda_Ordem.Enabled = False
                    lbl_Entidade_Venda_Ordem.Enabled = False
                    btn_Entidade_Venda_Ordem.Enabled = False
                    lab_Entidade_Venda_Ordem.Enabled = False
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                txt_Entidade_Venda_Ordem.Enabled = False
                lbl_Entidade_Venda_Ordem.Enabled = False
                btn_Entidade_Venda_Ordem.Enabled = False
                lab_Entidade_Venda_Ordem.Enabled = False
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one of the four header amounts is above zero, checked in order:
    ''' other charges, insurance, freight, discount. For example, other charges 0 and insurance 5
    ''' gives True on the second test.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            ' Set before the comparisons so the result stays False when the Text-to-number
            ' conversion throws, for example on empty text.
            Verifica_Frete = False
            If frm_Notas_Faturamento.txt_VlOutras.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Notas_Faturamento.txt_VlSeguro.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Notas_Faturamento.txt_VlFrete_NF.Text > 0 Then
                Verifica_Frete = True
            ElseIf frm_Notas_Faturamento.txt_VlDesconto.Text > 0 Then
                Verifica_Frete = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
            ed_Cliente.Text = frm_Notas_Faturamento.txt_Cliente.Text
            lbl_Cliente.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            ed_Documento.Text = frm_Notas_Faturamento.ed_Documento.Text
            Ds_UF_Filial = frm_Principal.st_UF.Text
            _statusLancamento = frm_Notas_Faturamento._statusLancamento
            _statusNfe = frm_Notas_Faturamento._statusNfe
            ' Or evaluates every operand, so ExisteReceituario always runs, even when the status
            ' alone already disables the button. The button is only ever disabled here, never
            ' re-enabled.
            If _statusLancamento = EStatusLancamento.Cancelado _
               Or _statusNfe = EStatusNfe.Autorizada _
                Or ExisteReceituario() Then
                btn_Excluir.Enabled = False
            End If

            ' Non-numeric indicator text leaves Cod_Vendedor_Indicador holding whatever value it
            ' already had.
            If IsNumeric(frm_Notas_Faturamento.txt_Vendedor_Indicador_Venda.Text) Then
                Cod_Vendedor_Indicador = frm_Notas_Faturamento.txt_Vendedor_Indicador_Venda.Text
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        ' Totais da Tbl_Notas_Fatur_Itens
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' An empty Source means the recordset has never been opened. Later calls skip this
            ' block and reuse the SQL from the first call, so the launch number is fixed at that
            ' point.
            If TbNotaFaturamento_Total.Source = "" Then
                With TbNotaFaturamento_Total
                    ' State 1 means open. Closing first avoids an error when reopening an already
                    ' open recordset.
                    If .State = 1 Then .Close()
                    Dim Sql As String = SqlPesquisaValorTotalImpostos()

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbNotaFaturamento_Total, Sql)

                    Sql = String.Empty
                End With
            End If

            With TbNotaFaturamento_Total
                ' Requery reruns the stored query so that item inserts and edits made since the
                ' last call appear in the totals.
                .Requery()

                ' The query has no GROUP BY, so it always returns exactly one row, and ISNULL
                ' turns the sums into 0 when the note has no items. A field is therefore never
                ' null here.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVlBase_ICMS.Text = .Fields("Vl_BASE_ICMS").Value
                ed_TotalVlBase_ICMSSubst.Text = .Fields("Vl_BASE_ICMS_SUBST").Value
                ed_TotalVl_ICMS.Text = .Fields("VL_ICMS").Value
                ed_TotalVl_ICMSSubst.Text = .Fields("VL_ICMS_SUBST").Value
                ed_TotalVl_IPI.Text = .Fields("Vl_IPI").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                ed_TotalVl_PIS.Text = .Fields("VL_PIS").Value
                ed_TotalVl_Cofins.Text = .Fields("VL_COFINS").Value
                ed_TotalVlFUST.Text = .Fields("VL_FUST").Value
                ed_TotalVlFunttel.Text = .Fields("VL_FUNTTEL").Value
                ed_TotalVl_Desconto.Text = .Fields("VL_DESCONTO").Value
                ed_ValorBaseImpostoSeletivo.Text = TbNotaFaturamento_Total.Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                ed_ValorImpostoSeletivo.Text = TbNotaFaturamento_Total.Fields("VL_IMPOSTO_SELETIVO").Value
                ed_ValorBaseIbsCbs.Text = TbNotaFaturamento_Total.Fields("VL_BASE_CBS").Value
                ed_ValorIbsMunicipal.Text = TbNotaFaturamento_Total.Fields("VL_IBS_MUNICIPAL").Value
                ed_ValorIbsEstadual.Text = TbNotaFaturamento_Total.Fields("VL_IBS_ESTADUAL").Value
                ed_ValorCbs.Text = TbNotaFaturamento_Total.Fields("VL_CBS").Value
                ' Net total is the product sum minus the item discounts. For example, VL_PRODUTOS
                ' 150 and VL_DESCONTO 10 give 140.
                ed_VlTotal_Liquido.Text = CDbl(.Fields("VL_PRODUTOS").Value - CDbl(.Fields("VL_DESCONTO").Value))
            End With
            ' Grid reload and field formatting run after the totals are written, so the formatting
            ' also applies to the values just loaded.
            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Builds a single-row aggregate over every item of the current launch. NR_QUANTIDADE is the
    ''' number of item rows, not the sum of item quantities.
    ''' </summary>
    Private Function SqlPesquisaValorTotalImpostos() As String
        Dim sqlStringBuilder As New StringBuilder()

        sqlStringBuilder.AppendLine("SELECT ISNULL(COUNT(*), 0) AS NR_QUANTIDADE,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_PIS), 0) AS VL_PIS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_COFINS), 0) AS VL_COFINS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_TOTAL), 0) AS VL_PRODUTOS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_BASE_ICMS), 0) AS VL_BASE_ICMS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_BASE_ICMS_SUBST), 0) AS VL_BASE_ICMS_SUBST,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_ICMS), 0) AS VL_ICMS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_IPI), 0) AS VL_IPI,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_ICMS_SUBST), 0)  AS VL_ICMS_SUBST,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_DESCONTO_ITEM), 0) AS VL_DESCONTO,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_BASE_IBS_ESTADUAL), 0) AS VL_BASE_IBS_ESTADUAL,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_BASE_IBS_MUNICIPAL), 0) AS VL_BASE_IBS_MUNICIPAL,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO), 0) AS VL_BASE_IMPOSTO_SELETIVO,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_IBS_ESTADUAL), 0) AS VL_IBS_ESTADUAL,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_IBS_MUNICIPAL), 0) AS VL_IBS_MUNICIPAL,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_IMPOSTO_SELETIVO), 0) AS VL_IMPOSTO_SELETIVO,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_BASE_CBS), 0) AS VL_BASE_CBS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_CBS), 0) AS VL_CBS,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_FUST), 0) AS VL_FUST,")
        sqlStringBuilder.AppendLine("ISNULL(SUM(VL_FUNTTEL), 0) AS VL_FUNTTEL")
        ' Val reads the leading number of the text: "123" gives 123, and non-numeric text gives 0.
        ' Only a numeric value reaches the filter.
        sqlStringBuilder.AppendLine($"FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = {Val(ed_Lancamento.Text)})")

        Return sqlStringBuilder.ToString
    End Function

End Class
