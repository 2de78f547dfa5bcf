' Loads the header of the title-settlement form from the row currently selected in the parent
' form's receivables or payables grid, and keeps a running totals recordset for the title's
' payments. Carrega_Dados_Cabecalho reads the first two characters of lab_Origem to choose the
' receivable ("CR") or payable ("CP") branch. It copies that row's cells into the edit boxes,
' recomputes the balance from payments already loaded in Ds_Pesquisa, and calls
' VerificarUsoContaContabilizacaoNaBaixa to fill the accounting table fields. Carrega_Totais_Itens
' opens its recordset once and only requeries it on later calls, so ed_Lancamento must already
' hold the launch code before the first call.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Repositorio
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios
Imports TabelaContabil = Mivorio.Empresarial.BD.Tabelas.Contabilidade.TabelaContabil

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Any origin other than "CR" or "CP" copies no grid values, so only the formatting passes and
    ''' the CPF/CNPJ lookup run. Every field read uses CurrentRow of the parent form's grid, so that
    ''' grid must have a selected row when this is called.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Formatting runs once before the fields are filled and again at the end, so the
            ' numeric boxes compared and converted below already hold formatted values.
            Me.Formata_Campos()
            Select Case Mid(lab_Origem.Text, 1, 2)
                Case "CR"
                    VerificarUsoContaContabilizacaoNaBaixa(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value, True)
                    ' When the row's X_GEROU_REMESSA is "N", X_Gerou_Remessa is left at whatever
                    ' value it already had. Otherwise it is set from the boleto command check for
                    ' this launch and parcel.
                    If Not frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("X_GEROU_REMESSA").Value = "N" Then
                        If Funcoes.Verifica_Comando_Baixa_Comando_Alteracao_Convenio_Boleto("CR", frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value, frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value) = True Then
                            X_Gerou_Remessa = True
                        Else
                            X_Gerou_Remessa = False
                        End If
                    End If
                    ed_Lancamento.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value
                    ed_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_CLIENTE").Value
                    lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DS_CLIENTE").Value
                    ed_Documento.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_DOCUMENTO").Value
                    ed_Especie.Text = IIf(Not IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DS_ESPECIE").Value),
                                          frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DS_ESPECIE").Value, "")
                    ed_DtEmissao.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DT_EMISSAO").Value
                    ed_DtVencimento.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DT_VENCIMENTO").Value
                    ed_VlParcela.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_PARCELA").Value
                    ed_NrParcela.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value
                    ed_NrParcelas.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELAS").Value
                    ed_VlSaldo.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value

                    ' A value the user or an earlier load already put in the box wins when it is
                    ' greater than zero. Only otherwise is the grid's additions or deductions
                    ' value used.
                    txt_VlOutros_Acrescimos.Text = IIf(txt_VlOutros_Acrescimos.Text > 0, txt_VlOutros_Acrescimos.Text, frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_OUTROS_ACRESCIMOS_CR").Value)
                    txt_VlOutras_Deducoes.Text = IIf(txt_VlOutras_Deducoes.Text > 0, txt_VlOutras_Deducoes.Text, frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_OUTRAS_DEDUCOES_CR").Value)

                    ed_Filial.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_FILIAL").Value

                    ed_Numero_NFSE.Text = IIf(Not IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_NUMERO_NFSE").Value),
                                               frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_NUMERO_NFSE").Value, "")

                    ' When payments are already listed, the grid balance copied above is replaced
                    ' by the parcel value minus the sum of VL_PAGAMENTO in the loaded table. For
                    ' example, a parcel of 1000 with payments of 300 and 200 gives 500. With no
                    ' payment rows the balance is simply the parcel value.
                    If dgv_Detalhamento.RowCount > 0 Then
                        'VALIDA PARA VER SE TEM PEDIDO DE BAIXA JA REALIZADO
                        ed_VlSaldo.Text = ed_VlParcela.Text - CDbl(Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS").Compute("Sum(VL_PAGAMENTO)", ""))
                    Else
                        ed_VlSaldo.Text = CDbl(ed_VlParcela.Text)
                    End If

                    ' The converted balance is the balance times the exchange rate, e.g. 500 × 5.2
                    ' = 2600. Both boxes keep their prior contents when the grid cell is not
                    ' numeric.
                    If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_COTACAO").Value) = True Then
                        Dim _Cotacao = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_COTACAO").Value
                        If IsNumeric(_Cotacao) = True Then
                            ed_VlCotacao.Text = CDbl(_Cotacao)
                            ed_VlSaldo_Cotacao.Text = ed_VlSaldo.Text * CDbl(_Cotacao)
                        End If
                    End If

                    ' Interest and fine are only defaulted when lbl_ID holds no number and
                    ' txt_VlJuros is not already positive. This keeps a value typed by the user or
                    ' loaded with an existing record from being added to again.
                    If Not IsNumeric(lbl_ID.Text) Then
                        If Not txt_VlJuros.Text > 0 Then
                            ' When fines are not kept separately, both interest and fine are
                            ' summed into txt_VlJuros. For example, 12.50 interest plus a 20.00
                            ' fine shows 32.50 in that box.
                            If X_Gerar_Multa_Separado = False Then

                                ' A visible monthly column takes priority. Otherwise the
                                ' calculated amount is added only when it is greater than zero, so
                                ' a zero or negative calculation leaves the box unchanged.
                                If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").Visible = True Then
                                    txt_VlJuros.Text = CDbl(txt_VlJuros.Text) + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value)
                                ElseIf CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value) > 0 Then
                                    txt_VlJuros.Text = CDbl(txt_VlJuros.Text) _
                                                      + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value)
                                End If

                                If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").Visible = True Then
                                    txt_VlJuros.Text = CDbl(txt_VlJuros.Text) + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value)
                                ElseIf CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value) > 0 Then
                                    txt_VlJuros.Text = CDbl(txt_VlJuros.Text) _
                                                       + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value)
                                End If

                            Else
                                '############ RETIRADA ROTINA SOMA ##################################################################################################################
                                If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").Visible = True Then
                                    txt_VlJuros.Text = CDbl(txt_VlJuros.Text) + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_MENSAL").Value)
                                ElseIf CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value) > 0 Then
                                    txt_VlJuros.Text = CDbl(txt_VlJuros.Text) _
                                                       + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_JUROS_CALCULADO_BAIXA_TITULOS").Value)
                                End If

                                ' In the separate-fine branch the fine goes to txt_VlMulta
                                ' instead, leaving txt_VlJuros with interest only.
                                If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").Visible = True Then
                                    txt_VlMulta.Text = CDbl(txt_VlMulta.Text) + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_MULTA_MENSAL").Value)
                                ElseIf CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value) > 0 Then
                                    txt_VlMulta.Text = CDbl(txt_VlMulta.Text) _
                                                       + CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_VL_MULTA_CALCULADO_BAIXA_TITULOS").Value)
                                End If

                            End If
                        End If
                    End If

                    ' Integer.Parse throws on a non-numeric launch code, which the Catch below
                    ' reports. Parsing also means only digits reach the interpolated SQL text.
                    Dim codigoLancamento As Integer = Integer.Parse(ed_Lancamento.Text)
                    ' The title counts as renegotiated when any of its parcels has an original
                    ' parcel value above zero. With no such row the default False is returned.
                    tituloRenegociado = Funcoes.retornarValorConsulta(Of Boolean)(
                        $"SELECT TOP (1) 1 FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = {codigoLancamento} AND VL_PARCELA_ORIGINAL > 0", False, False)
                    Dim cdVendedorString = Funcoes.retornarValorConsulta(Of String)(
                        $"SELECT CD_VENDEDOR FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = {codigoLancamento}", Nothing, False)
                    ' A missing or non-numeric seller code becomes 0.
                    cdVendedor = IIf(IsNumeric(cdVendedorString), cdVendedorString, 0)

                ' The payable branch copies the same header fields from the "_CP" columns. It does
                ' not fill NFSE, other additions or deductions, the boleto remittance flag,
                ' interest, fine, renegotiation or seller.
                Case "CP"
                    ' The flag is omitted, so the payable accounting table is looked up.
                    VerificarUsoContaContabilizacaoNaBaixa(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value)
                    ed_Lancamento.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value
                    ed_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_FORNECEDOR_CP").Value
                    lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DS_FORNECEDOR_CP").Value
                    ed_Documento.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_DOCUMENTO_CP").Value
                    ed_Especie.Text = IIf(Not IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DS_ESPECIE_CP").Value),
                                          frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DS_ESPECIE_CP").Value, "")
                    ed_DtEmissao.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DT_EMISSAO_CP").Value
                    ed_DtVencimento.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DT_VENCIMENTO_CP").Value
                    ed_VlParcela.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("VL_PARCELA_CP").Value
                    ed_NrParcela.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value
                    ed_NrParcelas.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELAS_CP").Value
                    ed_VlSaldo.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value

                    ed_Filial.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_FILIAL_CP").Value

                    ' Same balance rule as the receivable branch, but summed over the payable
                    ' payments table.
                    If dgv_Detalhamento.RowCount > 0 Then
                        'VALIDA PARA VER SE TEM PEDIDO DE BAIXA JA REALIZADO
                        ed_VlSaldo.Text = ed_VlParcela.Text -
                            CDbl(Ds_Pesquisa.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS").Compute("Sum(VL_PAGAMENTO)", ""))
                    Else
                        ed_VlSaldo.Text = CDbl(ed_VlParcela.Text)
                    End If

                    If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_VL_COTACAO_CP").Value) = True Then
                        Dim _Cotacao = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_VL_COTACAO_CP").Value
                        If IsNumeric(_Cotacao) = True Then
                            ed_VlCotacao.Text = CDbl(_Cotacao)
                            ed_VlSaldo_Cotacao.Text = ed_VlSaldo.Text * CDbl(_Cotacao)
                        End If
                    End If
            End Select
            ' The CPF/CNPJ is only fetched when an entity code was loaded and is numeric.
            If IsNumeric(ed_Entidade.Text) = True Then
                ed_CNPJCPF.Text = Funcoes.Get_CPFCNPJ(ed_Entidade.Text)
            End If

            Me.Formata_Campos()

            ' On an exception this line is skipped, so the status bar keeps the "Aguarde..."
            ' message while the error is reported.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The service chooses between the receivable and payable lookup from the flag. When it returns
    ''' Nothing, txt_TabelaContabil and lbl_TabelaContabil keep their previous contents instead of
    ''' being cleared.
    ''' </summary>
    Private Sub VerificarUsoContaContabilizacaoNaBaixa(codigoLancamento As Integer, Optional contasReceber As Boolean = False)
        Dim servico As New Mivorio.Empresarial.Negocios.Financeiro.BuscaTabelaContabilBaixaServico(
            RepositorioBaseEmpresarial.ObterInstancia)

        ' Na baixa do título, pode-se optar pela TabelaContábil do título, ou
        ' verificar se existe um pendente, realizando uma baixa específica...
        Dim tabelaAtual As TabelaContabil =
            If(contasReceber, servico.BuscarTabelaReceber(codigoLancamento), servico.BuscarTabelaPagar(codigoLancamento))

        If tabelaAtual IsNot Nothing Then
            txt_TabelaContabil.Text = tabelaAtual.Codigo
            lbl_TabelaContabil.Text = tabelaAtual.Descricao
        End If
    End Sub

    Private Sub Carrega_Totais_Itens()
        Dim SQL As String

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' The recordset is built only while it has no Source. Later calls skip this block and
            ' just requery, so the WHERE clause keeps the launch code from the first open.
            If TbFinanceiroBaixaTitulos_Total.Source = "" Then
                With TbFinanceiroBaixaTitulos_Total
                    ' An open recordset (State 1 is ADO's open state) is closed before it is
                    ' reopened with new SQL.
                    If .State = 1 Then .Close()
                    ' ISNULL around each aggregate makes a launch with no payment rows return
                    ' zeros rather than NULLs. The count is exposed as NR_CHEQUE and the payment
                    ' sum as VL_PRODUTOS. The query always reads the receivable payments table,
                    ' whatever the origin.
                    SQL = "SELECT " _
                        & "ISNULL(COUNT(*),0) AS NR_CHEQUE, " _
                        & "ISNULL(SUM(VL_PAGAMENTO),0) AS VL_PRODUTOS, " _
                        & "ISNULL(SUM(VL_BASE_ICMS),0) AS VL_BASE_ICMS, " _
                        & "ISNULL(SUM(VL_BASE_ICMS_SUBST),0) AS VL_BASE_ICMS_SUBST, " _
                        & "ISNULL(SUM(VL_ICMS),0) AS VL_ICMS, " _
                        & "ISNULL(SUM(VL_IPI),0) AS VL_IPI, " _
                        & "ISNULL(SUM(VL_ICMS_SUBST),0)  AS VL_ICMS_SUBST, " _
                        & "ISNULL(SUM(VL_DESCONTO_ITEM),0) AS VL_DESCONTO " _
                        & "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " _
                        & "WHERE (CD_LANCAMENTO = " & Integer.Parse(ed_Lancamento.Text).ToString() & ")"

                    ' Opens the recordset through the shared helper, passing the method and form
                    ' names along.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFinanceiroBaixaTitulos_Total, SQL)

                    ' The SQL text is cleared once the recordset has been opened.
                    SQL = String.Empty
                End With
            End If
            ' Runs the stored query again so the totals reflect payments saved since the last
            ' call.
            TbFinanceiroBaixaTitulos_Total.Requery()

            Me.Formata_Campos()

        Catch ex As Exception
            ' Errors from opening or requerying are reported with the method name and leave the
            ' status bar on the "Aguarde..." text.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region

End Class
