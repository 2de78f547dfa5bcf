' Loads branch display settings, copies header data from whichever invoicing form opened this one,
' and shows the summed tax and service totals of an entry's service items. Carrega_Dados_Cabecalho
' fills ed_Lancamento, and Carrega_Totais_Itens reads that text to build its query through
' RetornarBuscaNotaFaturamento, so the header must be loaded before the totals or they target the
' wrong entry. The totals live in the shared TbNotaFaturamento_Total recordset, which is closed
' and reopened on each refresh. Every method reports progress in st_Status and sends exceptions to
' Trata_Erros instead of raising them.
Imports System.Text
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI.FontAwesome.WPF
Imports Mivorio.Empresarial.Entities
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions


Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

#Region "Controles"

#End Region

#Region "Variáveis"

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Reads decimal-place settings and the NFSe software description for the current company and
    ''' branch, then applies the decimal counts as number formats on the quantity and unit-price
    ''' grid columns.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            ' Lets the status text repaint before the blocking database call.
            Application.DoEvents()

            Dim Consulta As New ADODB.Recordset
            Dim TbConsulta As ADODB.Recordset
            Dim Consultas As String = String.Empty

            ' Both variables refer to the same recordset object, so the one opened through
            ' Consulta is read through TbConsulta.
            TbConsulta = Consulta

            With TbConsulta
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count; server-side
                ' forward-only cursors in ADO report -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Consultas = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO,DS_SOFTWARE_NFSE, X_USA_CONTROLE_ENTREGA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CStr(Variaveis.Codigo_Filial) & " AND CD_EMPRESA = " & CStr(Variaveis.Codigo_Empresa)

            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Consulta, Consultas)

            Consultas = String.Empty

            ' With no row for this branch, both counts fall back to 2 and descricaoNfse keeps
            ' whatever value it already had.
            If TbConsulta.RecordCount > 0 Then

                ' A NULL or non-numeric setting leaves the current decimal count untouched; only
                ' the description below is assigned without this check.
                If IsNumeric(TbConsulta.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then

                    Numero_Casas_Decimais_Quantidade = TbConsulta.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value

                End If

                If IsNumeric(TbConsulta.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then

                    Numero_Casas_Decimais_Vl_Unitario = TbConsulta.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value

                End If

                descricaoNfse = TbConsulta.Fields("DS_SOFTWARE_NFSE").Value

            Else

                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2

            End If

            ' A count of 3 yields the format "n3", so 1234.5 shows as 1,234.500 under the current
            ' culture; zero or a negative count leaves the column's existing format.
            If Numero_Casas_Decimais_Quantidade > 0 Then

                dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade

            End If

            If Numero_Casas_Decimais_Vl_Unitario > 0 Then

                dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

            End If

            TbConsulta.Close()

            Consulta = Nothing
            TbConsulta = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the entry-level totals from the database, copies each summed column into its text
    ''' box, then refreshes the item grid and field formatting.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim TbTotais_Itens As ADODB.Recordset

            ' The alias exists only to test the shared recordset's state; ADO refuses to open a
            ' recordset that is still open, so it is closed first.
            TbTotais_Itens = TbNotaFaturamento_Total

            If TbTotais_Itens.State = ADODB.ObjectStateEnum.adStateOpen Then

                TbTotais_Itens.Close()

            End If

            ' The item code 0 totals the whole entry, whatever grid row is selected.
            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbNotaFaturamento_Total, RetornarBuscaNotaFaturamento(ed_Lancamento.Text, 0))

            TbTotais_Itens = Nothing

            With TbNotaFaturamento_Total

                .Requery()

                ' The query aggregates without GROUP BY, so it always returns exactly one row and
                ' the fields can be read without a RecordCount check; NR_QUANTIDADE is COUNT(*),
                ' the number of item rows, not a sum of quantities.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVlBase_ISS.Text = .Fields("VL_BASE_ISS").Value
                ed_TotalVlBase_INSS.Text = .Fields("VL_BASE_INSS").Value
                ed_TotalVl_ISS.Text = .Fields("VL_ISS").Value
                ed_TotalVl_INSS.Text = .Fields("VL_INSS").Value
                ed_TotalVl_IRRF.Text = .Fields("VL_IRRF").Value
                ed_TotalVlCSLL.Text = .Fields("VL_CSLL").Value
                ed_TotalVl_PIS.Text = .Fields("VL_PIS").Value
                ed_TotalVl_Cofins.Text = .Fields("VL_COFINS").Value

                ed_TotalVl_IRRF_Retido.Text = .Fields("VL_IRRF_RETIDO").Value
                ed_TotalVlCSLL_Retido.Text = .Fields("VL_CSLL_RETIDO").Value
                ed_TotalVl_PIS_Retido.Text = .Fields("VL_PIS_RETIDO").Value
                ed_TotalVl_Cofins_Retido.Text = .Fields("VL_COFINS_RETIDO").Value
                ed_TotalVl_ISSRetido.Text = .Fields("VL_ISS_RETIDO").Value
                ed_TotalVl_INSSRetido.Text = .Fields("VL_INSS_RETIDO").Value
                ed_TotalVl_Servicos.Text = .Fields("VL_SERVICOS").Value
                Dim valorImpostoSeletivo = .Fields("VL_IMPOSTO_SELETIVO").Value
                Dim valorIbsMunicipal = .Fields("VL_IBS_MUNICIPAL").Value
                Dim valorIbsEstadual = .Fields("VL_IBS_ESTADUAL").Value
                Dim valorCbs = .Fields("VL_CBS").Value
                ed_ValorBaseImpostoSeletivo.Text = .Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                ' One combined base box shows VL_BASE_CBS; no separate IBS base is read.
                ed_ValorBaseIbsCbs.Text = .Fields("VL_BASE_CBS").Value
                ed_ValorImpostoSeletivo.Text = valorImpostoSeletivo
                ed_ValorIbsMunicipal.Text = valorIbsMunicipal
                ed_ValorIbsEstadual.Text = valorIbsEstadual
                ed_ValorCbs.Text = valorCbs

            End With

            ' Runs after the totals so grid and formatting reflect the reopened data; an exception
            ' above skips both calls.
            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the source form by the name in frm_Detalhamento: the NFSe form, or
    ''' frm_Notas_Faturamento for any other value. Only the second branch fills freight, insurance,
    ''' other values and the fictitious status.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            Select Case frm_Detalhamento
                Case "frm_Notas_Faturamento_NFSe"
                    Dados_Cabecalho.Cod_Lancamento = frm_Notas_Faturamento_NFSe.lbl_Cod
                    ' The status text is parsed to an integer and then mapped to the enum before
                    ' its Value is stored.
                    Dados_Cabecalho.Cod_Status = frm_Notas_Faturamento_NFSe.ed_Status.Text.ToInt().ToEnum(Of Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento)(0).Value
                    Dados_Cabecalho.Cod_Status_NFE = frm_Notas_Faturamento_NFSe.ed_Status_NFE.Text.ToInt().ToEnum(Of Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusNfe)(0).Value
                    Dados_Cabecalho.Cod_Entidade = frm_Notas_Faturamento_NFSe.txt_Cliente
                    Dados_Cabecalho.Ds_Entidade = frm_Notas_Faturamento_NFSe.lbl_Cliente
                    Dados_Cabecalho.Nr_Documento = frm_Notas_Faturamento_NFSe.ed_Documento
                    Dados_Cabecalho.Dt_Emissao = frm_Notas_Faturamento_NFSe.txt_DtEmissao
                    Dados_Cabecalho.Cod_Forma_Pagamento = frm_Notas_Faturamento_NFSe.txt_FrPagto
                    Dados_Cabecalho.Cod_Carteira = frm_Notas_Faturamento_NFSe.txt_Carteira
                    Dados_Cabecalho.Vl_Desconto = frm_Notas_Faturamento_NFSe.txt_VlDesconto
                    Dados_Cabecalho.Vl_Cotacao = frm_Notas_Faturamento_NFSe.txt_VlCotacao

                    ' A blank or non-numeric seller text leaves Cod_Vendedor_Indicador at its
                    ' previous value.
                    If IsNumeric(frm_Notas_Faturamento_NFSe.txt_Vendedor_Indicador_Venda.Text) Then

                        Cod_Vendedor_Indicador = frm_Notas_Faturamento_NFSe.txt_Vendedor_Indicador_Venda.Text

                    End If

                Case Else
                    Dados_Cabecalho.Cod_Lancamento = frm_Notas_Faturamento.lbl_Cod
                    Dados_Cabecalho.Cod_Status = frm_Notas_Faturamento._statusLancamento
                    Dados_Cabecalho.Cod_Status_Ficticio = frm_Notas_Faturamento._statusLancamentoFicticio
                    Dados_Cabecalho.Cod_Status_NFE = frm_Notas_Faturamento._statusNfe
                    Dados_Cabecalho.Cod_Entidade = frm_Notas_Faturamento.txt_Cliente
                    Dados_Cabecalho.Ds_Entidade = frm_Notas_Faturamento.lbl_Cliente
                    Dados_Cabecalho.Nr_Documento = frm_Notas_Faturamento.ed_Documento
                    Dados_Cabecalho.Dt_Emissao = frm_Notas_Faturamento.txt_DtEmissao
                    Dados_Cabecalho.Cod_Forma_Pagamento = frm_Notas_Faturamento.txt_FrPagto
                    Dados_Cabecalho.Cod_Carteira = frm_Notas_Faturamento.txt_Carteira
                    Dados_Cabecalho.Vl_Frete = frm_Notas_Faturamento.txt_VlFrete_NF
                    Dados_Cabecalho.Vl_Seguro = frm_Notas_Faturamento.txt_VlSeguro
                    Dados_Cabecalho.Vl_Outras = frm_Notas_Faturamento.txt_VlOutras
                    Dados_Cabecalho.Vl_Seguro = frm_Notas_Faturamento.txt_VlSeguro
                    Dados_Cabecalho.Vl_Desconto = frm_Notas_Faturamento.txt_VlDesconto
                    Dados_Cabecalho.Vl_Cotacao = frm_Notas_Faturamento.txt_VlCotacao

                    If IsNumeric(frm_Notas_Faturamento.txt_Vendedor_Indicador_Venda.Text) Then

                        Cod_Vendedor_Indicador = frm_Notas_Faturamento.txt_Vendedor_Indicador_Venda.Text

                    End If

            End Select

            ' The Dados_Cabecalho members are assigned the source form's controls and read here
            ' through Text, so these boxes take whatever those controls show right now.
            ed_Lancamento.Text = Dados_Cabecalho.Cod_Lancamento.Text
            ed_Cliente.Text = Dados_Cabecalho.Cod_Entidade.Text
            lbl_Cliente.Text = Dados_Cabecalho.Ds_Entidade.Text
            ed_Documento.Text = Dados_Cabecalho.Nr_Documento.Text
            ' The quote text is converted implicitly on assignment; non-numeric text raises and
            ' lands in the Catch.
            Vl_Ultima_Cotacao = Dados_Cabecalho.Vl_Cotacao.Text

            ' Only reached on success; after an error the status bar keeps its "Aguarde..."
            ' message.
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds one aggregate query over an entry's service items. The entry code is parsed to Long
    ''' first, so only a number reaches the SQL text and unparsable input becomes 0. A codigoItem
    ''' above zero limits the sums to that item; 0 or less totals the whole entry. For example
    ''' ("1520", 3) ends with WHERE CD_LANCAMENTO = 1520 AND CD_ITEM = 3, while ("1520", 0) stops
    ''' after the first condition.
    ''' </summary>
    Private Function RetornarBuscaNotaFaturamento(codigoLancamento As String, codigoItem As Integer) As String
        Dim sql As New StringBuilder
        Dim codigoLancamentoNumerico As Long
        Long.TryParse(codigoLancamento, codigoLancamentoNumerico)
        ' Each column is wrapped in ISNULL because SUM over no rows yields NULL, and the caller
        ' copies every field straight into a text box.
        sql.AppendLine("SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ")
        sql.AppendLine("      ISNULL(SUM(VL_BASE_ISS),0) AS VL_BASE_ISS, ")
        sql.AppendLine("      ISNULL(SUM(VL_BASE_INSS),0) AS VL_BASE_INSS, ")
        sql.AppendLine("      ISNULL(SUM(VL_CSLL),0) AS VL_CSLL, ")
        sql.AppendLine("      ISNULL(SUM(VL_PIS),0) AS VL_PIS, ")
        ' COFINS is rounded once after summing, whereas ISS and retained ISS below are rounded per
        ' row before summing, so their totals can differ from rounding the raw sum; the other
        ' columns are summed without rounding.
        sql.AppendLine("      dbo.ArredondamentoABNT(ISNULL(SUM(VL_COFINS),0), 2) AS VL_COFINS, ")
        sql.AppendLine("      ISNULL(SUM(dbo.ArredondamentoABNT(ISNULL(VL_ISS,0),2)),0) AS VL_ISS, ")
        sql.AppendLine("      ISNULL(SUM(VL_INSS),0) AS VL_INSS, ")
        sql.AppendLine("      ISNULL(SUM(VL_IRRF),0) AS VL_IRRF, ")
        sql.AppendLine("      ISNULL(SUM(VL_PIS_RETIDO),0) AS VL_PIS_RETIDO, ")
        sql.AppendLine("      ISNULL(SUM(VL_COFINS_RETIDO),0) AS VL_COFINS_RETIDO, ")
        sql.AppendLine("      ISNULL(SUM(VL_CSLL_RETIDO),0) AS VL_CSLL_RETIDO, ")
        sql.AppendLine("      ISNULL(SUM(VL_IRRF_RETIDO),0) AS VL_IRRF_RETIDO, ")
        sql.AppendLine("      ISNULL(SUM(dbo.ArredondamentoABNT(ISNULL(VL_ISS_RETIDO,0),2)),0) AS VL_ISS_RETIDO, ")
        sql.AppendLine("      ISNULL(SUM(VL_INSS_RETIDO),0) AS VL_INSS_RETIDO, ")
        sql.AppendLine("      ISNULL(SUM(VL_TOTAL),0) AS VL_SERVICOS,")
        sql.AppendLine("      ISNULL(SUM(VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO,")
        sql.AppendLine("      ISNULL(SUM(VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL,")
        sql.AppendLine("      ISNULL(SUM(VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL,")
        sql.AppendLine("      ISNULL(SUM(VL_CBS),0) AS VL_CBS,")
        sql.AppendLine("      ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO,")
        sql.AppendLine("      ISNULL(SUM(VL_BASE_CBS),0) AS VL_BASE_CBS")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO_SERVICOS")
        sql.AppendLine(String.Format("WHERE CD_LANCAMENTO = {0}", codigoLancamentoNumerico))
        ' Zero is the caller's "all items" value, so only positive codes add the item filter.
        If codigoItem > 0 Then
            sql.AppendLine(String.Format("AND CD_ITEM = {0}", codigoItem))
        End If
        Return sql.ToString
    End Function

#End Region

End Class
