' Helper routines of the NF-e import form: posting the accounting entry of a goods entry, picking
' a product's default warehouse, and checking the imported invoice items before the import goes
' on. The item check reads the temporary item rows saved for the current user and access key and
' compares them with the items of the purchase orders listed in _listaCodigosOrdensCompra. The
' purchase service is used for purchase movements and the other-notes service for anything else.
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports jalneMex
Imports jalneMex.Contabilizacao

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    Private Sub ValidaContabilizacaoLancamento(cod_Entrada As Long, origem As OrigemContabilizacao)
        ' The expression reads as (CDbl(value) = 0) = False, so the debit counts as recognized
        ' when the payment type of the chosen payment form is nonzero. Long.Parse throws if the
        ' payment-form box holds no whole number.
        Dim DebitoReconhecido As Boolean = (CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name _
                                          , Name _
                                          , "CD_TIPO_PAGAMENTO" _
                                          , "TBL_FINANCEIRO_FORMAS_PAGAMENTO" _
                                          , "CD_FORMA_PAGAMENTO = " & Long.Parse(txt_FrPagto.Text.Trim()).ToString() _
                                          , "" _
                                          , "")) = 0 = False)

        ' CInt throws OverflowException for entry codes beyond the Integer range.
        Dim _lancamentoContabil = New Contabilizacao(ConexaoBd.CnBanco, origem, CInt(cod_Entrada), DebitoReconhecido, Variaveis.Codigo_Usuario)
        _lancamentoContabil.ProcessarLancamento()
    End Sub

    Private Function ObterCodigoAlmoxarifadoPadrao(codigoProduto As Integer) As Integer
        Dim codigoAlmoxarifadoPadrao As Integer
        ' The repository is asked first for the material's own default warehouse; the form-level
        ' default is only a fallback.
        codigoAlmoxarifadoPadrao = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(codigoProduto, 0, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        ' Example: the repository returns 0 and Cod_Almoxarifado_Padrao is "3", so 3 is returned;
        ' if neither gives a value, 0 is returned.
        If codigoAlmoxarifadoPadrao > 0 Then
            Return codigoAlmoxarifadoPadrao
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            Return Cod_Almoxarifado_Padrao
        Else
            Return 0
        End If

    End Function

    Private Function ValidarProdutosVinculados(numeroChave As String,
                                               movimento As String) As Boolean
        Try

            Dim itensOrdemCompra As List(Of OrdemCompraItem)
            Dim existeProdutoSemVinculo As Boolean = False
            ' Starts True and means no linked item has matched an order item yet; one match clears
            ' it.
            Dim existeItemOrdemCompra As Boolean = True

            If movimento = "Compra" Then
                itensOrdemCompra = _compraServico.BuscarItensOrdensCompra(_listaCodigosOrdensCompra)
            Else
                itensOrdemCompra = _outrasNotasServico.BuscarItensOrdensCompra(_listaCodigosOrdensCompra)
            End If

            Dim TmpTB As New DataSet '3
            Dim BDS_3 As New BindingSource
            ' Apostrophes in the key are doubled so they stay inside the SQL string literal.
            Set_Data_Pesquisa(" SELECT * " &
                            "FROM DBO.TMP_NFE_IMPORTAR_ITENS " &
                            "WHE" &
                             "RE " &
                             "(" &
                             "CD_USUARIO = " &
                             "" & Variaveis.Codigo_Usuario &
                             ")" &
                             " AND " &
                            "(NR_CHAVE_NFE = '" & Replace(numeroChave, "'", "''") & "') " &
                            "ORDER BY CD_ID DESC", TmpTB, "TMP_NFE_IMPORTAR_ITENS", 0)
            BDS_3.DataSource = TmpTB
            BDS_3.DataMember = "TMP_NFE_IMPORTAR_ITENS"

            For Each TM_1 As DataRow In TmpTB.Tables("TMP_NFE_IMPORTAR_ITENS").Rows
                ' A null link becomes the sentinel -1, which marks the item as unlinked.
                Dim codigoMercadoria As Integer = If(IsDBNull(TM_1("CD_MATERIAL_VINCULADO")) = False, Convert.ToInt32(TM_1("CD_MATERIAL_VINCULADO")), -1)
                If codigoMercadoria = -1 Then
                    existeProdutoSemVinculo = True
                ElseIf itensOrdemCompra.Any(Function(x) x.CodigoMercadoria = codigoMercadoria) Then
                    existeItemOrdemCompra = False
                End If
            Next 'TM_1

            ' Unlinked items are reported before the purchase-order match and stop the check
            ' first.
            If existeProdutoSemVinculo Then
                MsgBox("A T E N Ç Ã O!" & vbNewLine & vbNewLine & vbNewLine &
                       "Existe(m) produto(s) que não possuem vínculo no sistema." & vbNewLine &
                       "Favor ajustar antes de continuar", vbInformation, My.Application.Info.Title)
                Return False
            End If

            If existeItemOrdemCompra Then
                MsgBox("Nenhum item da(s) ordem(s) de compra(s) existe na NF-e. Verifique o(s) código(s) do(s) produto(s) semelhantes/similiares no sistema para prosseguir. ", vbExclamation, My.Application.Info.Title)
                Return False
            End If

            Return True
        Catch ex As Exception
            ' Any failure is reported with the method name and treated as a failed validation.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:   " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Return False
        End Try
    End Function
End Class
