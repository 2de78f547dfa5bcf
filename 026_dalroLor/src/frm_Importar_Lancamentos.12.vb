' Resolves default warehouse codes, turns an imported purchase-order document into installment
' rows for an entry invoice, and loads a quote's header and lines into the per-user temporary
' import table. Carrega_Configuracoes_Filial fills Cod_Almoxarifado_Padrao, which
' ObterCodigoAlmoxarifadoPadrao falls back on, so it must run first for that fallback to apply.
' Get_Orcamentos takes Codigo_Pesquisado, fills the header controls and copies items and services
' into TMP_IMPORTAR_LANCAMENTOS, tagged with Codigo_Usuario and CD_IMPORTACAO.
' GerarParcelasImportacaoOrdemCompra later reads that table, the first grid row, txt_FrPagto and
' lbl_DtEmissao, and writes TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS rows. Exceptions in the three
' Sub routines are caught and handed to Trata_Erros with the method name.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Tabelas
Imports Mivorio.MercosMobile.Integracao
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Entities
Imports System.Windows.Forms

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks the warehouse for a product in three steps. First it asks the repository for the
    ''' product's own default in the current company and branch. Failing that, it uses the branch
    ''' default from Carrega_Configuracoes_Filial when that value is numeric. Otherwise it returns
    ''' 0. There is no Try here, so a repository exception reaches the caller.
    ''' </summary>
    Private Function ObterCodigoAlmoxarifadoPadrao(codigoProduto As Integer) As Integer
        Dim codigoAlmoxarifado As Integer

        codigoAlmoxarifado = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(codigoProduto, 0, Codigo_Empresa, Codigo_Filial)

        ' Only a positive code counts as found. A repository result of 0 or a negative value falls
        ' through to the branch default.
        If codigoAlmoxarifado > 0 Then
            Return codigoAlmoxarifado
        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
            Return Cod_Almoxarifado_Padrao
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Loads the branch's default warehouse code and description into form state, for later use by
    ''' ObterCodigoAlmoxarifadoPadrao.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()
            Dim Rst_Almoxarifado As New Recordset
            Dim Sql As String = ""
            With Rst_Almoxarifado
                .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_ALMOXARIFADO_PADRAO, " &
                                "DS_ALMOXARIFADO_PADRAO " &
                      "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                      "WHERE CD_FILIAL = " & Codigo_Filial &
                        " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Almoxarifado, Sql)
                Sql = String.Empty

                ' Only the first returned row is read. If the query returns nothing, or the code
                ' is not numeric, the previous Cod_Almoxarifado_Padrao and Ds_Almoxarifado_Padrao
                ' are left unchanged.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If
                End If

                .Close()
            End With
            Rst_Almoxarifado = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the installments of entry invoice codigoLancamento, taking the amount from the first
    ''' grid row. The schedule comes either from the payment form's day offsets or from the purchase
    ''' order's own installments. It does nothing when codigoImportacao is not numeric, or when the
    ''' user's temp table holds more than one imported document.
    ''' </summary>
    Private Sub GerarParcelasImportacaoOrdemCompra(codigoImportacao As String, codigoLancamento As Integer)
        Try

            If Not IsNumeric(codigoImportacao) Then Exit Sub

            Dim Rst_Importar_Lancamentos As New Recordset
            Dim TotalRegistrosTemp As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT COUNT(DISTINCT CD_IMPORTACAO) FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {Codigo_Usuario} AND CD_IMPORTACAO IS NOT NULL", 0, False)

            ' Counts distinct documents, not rows. Several items from the same order count once.
            If TotalRegistrosTemp > 1 Then
                MsgBox("As Parcelas Financeiras não podem ser Importadas!" & vbNewLine & "Foram Selecionados mais de um Lançamento.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim _valorGerarParcelas As Double = 0

            ' With a full import ("Não"), the amount is the first row's VL_TOTAL. With a partial
            ' import, it is that row's unit price times the quantity to invoice; for example 12.5
            ' × 4 gives 50. No other grid row is read.
            If cmb_Importar_Parcial.Text = "Não" Then
                _valorGerarParcelas = CDbl(dgv_Detalhamento.Rows(0).Cells("VL_TOTAL").Value)
            Else
                _valorGerarParcelas = CDbl(dgv_Detalhamento.Rows(0).Cells("VL_UNITARIO").Value) * CDbl(dgv_Detalhamento.Rows(0).Cells("NR_QUANTIDADE_FATURAR").Value)
            End If

            ' Val yields 0 for empty or non-numeric text, so payment form 0 is queried in that
            ' case.
            Dim codigoFormaPagamento As Long = CLng(Val(txt_FrPagto.Text))

            ' When this flag is set, installments are built from
            ' TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS, with one row per CD_ITEM and due dates offset
            ' from the emission date. Otherwise they are copied from the purchase order's
            ' installment table.
            If lancarNovasParcelasNotaEntrada Then
                Dim rsParcelas = New ADODB.Recordset With {
                    .ActiveConnection = ConexaoBd.CnBanco,
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                }

                Dim sql = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & codigoFormaPagamento & ")"

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsParcelas, sql)
                sql = String.Empty

                ' Splits the amount evenly across the payment form's rows. For example, 100 over 3
                ' rows gives 33.3333….
                Dim valorParcela As Double = _valorGerarParcelas / rsParcelas.RecordCount

                ' Truncates to two decimals without rounding. The comma position is taken from
                ' Format(…,"0.00") and the same number of characters is then kept from CStr. For
                ' example, 66.6666… formats to "66,67", the comma is at position 3, Left(5) of
                ' "66,6666…" gives "66,66", and the result is 66.66. This expects a comma decimal
                ' separator.
                valorParcela = CDbl(Strings.Left(CStr(valorParcela), InStr(1, Strings.Format(valorParcela, "0.00"), ",") + 2))
                ' The remainder lost to truncation, rounded to cents. In the 100 ÷ 3 case it is
                ' 100 − 3 × 33.33 = 0.01.
                Dim valorDiferenca As Double = CDbl(Strings.Format((_valorGerarParcelas - (valorParcela * rsParcelas.RecordCount)), "0.00"))
                Dim gerarDiferencaPrimeiraParcela = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {codigoFormaPagamento}", False, False)

                If rsParcelas.RecordCount > 0 Then
                    While Not rsParcelas.EOF
                        ' The remainder is added only while the current row is item 1 and the
                        ' payment form has X_GERAR_DIFERENCA_PRIMEIRA_PARCELA set. Once cleared,
                        ' valorDiferenca stays 0 for the rest of the loop. So in the example, item
                        ' 1 gets 33.34 and the others get 33.33.
                        If rsParcelas.Fields.Item("CD_ITEM").Value <> 1 OrElse Not gerarDiferencaPrimeiraParcela Then
                            valorDiferenca = 0
                        End If

                        ' The due date is the emission date shown in lbl_DtEmissao plus NR_DIAS.
                        ' For example, an emission date of 10/03 with 30 days gives 09/04.
                        Dim dataVencimento As Date = CDate(Me.lbl_DtEmissao.Text).AddDays(rsParcelas.Fields.Item("NR_DIAS").Value)

                        ' The date is written as yyyy-MM-dd and read with CONVERT style 102.
                        ' Commas in the value are replaced with dots, so a comma-decimal culture
                        ' still produces a valid SQL numeric literal.
                        Dim sqlInsert = "INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA,       CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, NR_PARCELA,                         DT_VENCIMENTO,                                                           VL_PARCELA)" &
                                String.Format("VALUES                                              ( {0},  {1},       {2},   GETDATE(),      {3}, CONVERT(DATETIME, '{4}', 102),      {5})", codigoLancamento, Codigo_Usuario, Codigo_Usuario, rsParcelas.Fields.Item("CD_ITEM").Value, Strings.Format(dataVencimento, "yyyy-MM-dd"), (valorParcela + valorDiferenca).ToString.Replace(",", "."))

                        ConexaoBd.CnBanco.Execute(sqlInsert)
                        sqlInsert = ""

                        rsParcelas.MoveNext()
                    End While
                End If
                rsParcelas.Close()
            Else
                With Rst_Importar_Lancamentos
                    .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Reads the purchase order installments keyed by codigoImportacao, which is
                    ' the single CD_IMPORTACAO checked above.
                    Dim Sql As String = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_PARCELAS " &
                                        "WHERE (CD_ORDEM_COMPRA = " & codigoImportacao & ")"
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Importar_Lancamentos, Sql)
                    Sql = String.Empty

                    Dim valorParcela As Double = 0.0
                    Dim valorDiferenca As Double = 0.0

                    ' The even split is computed here only to get valorDiferenca. Inside the loop,
                    ' valorParcela is replaced by each order installment's stored VL_PARCELA.
                    If .RecordCount > 0 Then
                        valorParcela = _valorGerarParcelas / .RecordCount
                        valorParcela = CDbl(Strings.Left(CStr(valorParcela), InStr(1, Strings.Format(valorParcela, "0.00"), ",") + 2))
                        valorDiferenca = CDbl(Strings.Format((_valorGerarParcelas - (valorParcela * .RecordCount)), "0.00"))
                    End If

                    Dim gerarDiferencaPrimeiraParcela = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {codigoFormaPagamento}", False, False)

                    If .RecordCount > 0 Then
                        .MoveFirst()
                        Do While Not .EOF
                            valorParcela = .Fields("VL_PARCELA").Value

                            ' Same remainder rule as the payment-form branch, but keyed on the
                            ' order's NR_PARCELA instead of CD_ITEM.
                            If .Fields("NR_PARCELA").Value <> 1 OrElse Not gerarDiferencaPrimeiraParcela Then
                                valorDiferenca = 0
                            End If

                            ' NR_PARCELA and DT_VENCIMENTO are taken from the order installment as
                            ' they are, so the entry invoice keeps the order's numbering and
                            ' dates.
                            Dim sqlInsert = "INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA,          CD_USUARIO,       CD_USUARIOAT,     DT_ATUALIZACAO, NR_PARCELA,                              DT_VENCIMENTO,                                                                                       VL_PARCELA)" &
                                            String.Format("VALUES                                                 ( {0}, {1}, {2}, GETDATE(),      {3}, CONVERT(DATETIME, '{4}', 102),   {5})", codigoLancamento, Codigo_Usuario, Codigo_Usuario, .Fields("NR_PARCELA").Value, Strings.Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd"), (valorParcela + valorDiferenca).ToString.Replace(",", "."))

                            ConexaoBd.CnBanco.Execute(sqlInsert)
                            sqlInsert = ""

                            ' Keeps the form responsive while each row is inserted.
                            System.Windows.Forms.Application.DoEvents()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End With
                Rst_Importar_Lancamentos = Nothing
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads quote Codigo_Pesquisado into the header controls and copies its items and services
    ''' into the temp import table. It then refreshes the grid and sets whether partial import is
    ''' available. With Codigo_Pesquisado = 0 it returns at once.
    ''' </summary>
    Public Sub Get_Orcamentos()
        Try

            If Codigo_Pesquisado = 0L Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Buscando Orçamento."

            Application.DoEvents()

            Dim Rst_Importar_Lancamentos As New Recordset
            Dim Sql As String = ""
            Dim x_Cabecalho As Boolean = False
            With Rst_Importar_Lancamentos
                .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT *  " &
                       "FROM DBO.SEL_ORCAMENTOS WHERE (CD_ORCAMENTO = " & Codigo_Pesquisado & ")"
                ' Opened directly with a dynamic, pessimistic cursor instead of through
                ' Abrir_RecordSet.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Reset right after the query so a later call does not reload the same quote. It
                ' is cleared again at the end.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                ' Saved so the item and service import below can still tell whether a header was
                ' found after the recordset has been closed.
                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Cliente.Text = .Fields("CD_ENTIDADE").Value

                    If IsNumeric(.Fields("CD_STATUS_SITUACAO").Value) Then
                        Cod_Situacao_Orcamento = .Fields("CD_STATUS_SITUACAO").Value
                    Else
                        Cod_Situacao_Orcamento = ""
                    End If
                    ' DS_ENTIDADE_DIGITADA takes precedence over the registered name. The
                    ' registered name is used only when the typed one is null.
                    If Not IsDBNull(.Fields("DS_ENTIDADE_DIGITADA").Value) Then
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE_DIGITADA").Value
                    Else
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                    End If

                    lbl_Cidade.Text = .Fields("DS_CIDADE_ENTIDADE").Value & "/" & .Fields("DS_UF_ENTIDADE").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_ENTIDADE").Value
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_ENTIDADE").Value), "", .Fields("NR_TELEFONE_ENTIDADE").Value)
                    lbl_Codigo.Text = .Fields("CD_ORCAMENTO").Value
                    lbl_DtEmissao.Text = .Fields("DT_EMISSAO").Value
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                    If IsNumeric(.Fields("CD_OBRA").Value) Then txt_Obra.Text = .Fields("CD_OBRA").Value
                    If Not IsDBNull(.Fields("DS_OBRA").Value) Then lbl_Obra.Text = .Fields("DS_OBRA").Value
                    txt_Frete.Text = .Fields("CD_FRETE").Value

                    ' Kept in a field for later use, not shown in a control.
                    _codigoItemEnderecoEntrega = .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value

                    txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    ' Calls the freight validation handler directly with a fresh CancelEventArgs,
                    ' so the freight type is applied as if the user had left txt_Frete. The value
                    ' of e.Cancel is not checked afterwards.
                    Dim e As New CancelEventArgs
                    Call Me.txt_Frete_Validating(Me, e)
                End If
                .Close()
            End With
            Rst_Importar_Lancamentos = Nothing

            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then
                st_Pesquisa.Text = "Aguarde... Buscando Itens do Orçamento."

                Application.DoEvents()
                ' Items are copied only when the quote has any. CD_IMPORTACAO receives the quote
                ' number, which GerarParcelasImportacaoOrdemCompra counts per user. AL_PIS and
                ' AL_COFINS land in PR_PIS and PR_COFINS.
                If Funcoes.Busca_Count("TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & lbl_Codigo.Text) > 0 Then
                    ' All four quantity columns get VL_M2_CALCULADO when it is positive, otherwise
                    ' NR_QUANTIDADE. For example, VL_M2_CALCULADO 2.5 with NR_QUANTIDADE 4 stores
                    ' 2.5. So quantity, invoiced, balance and to-invoice all start out equal.
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,          CD_ITEM, CD_ITEM_CADASTRO, CD_VENDEDOR, CD_LOTE, CD_ALMOXARIFADO, CD_MATERIAL,     CD_USUARIO,          DS_OBS, AL_IPI, AL_ICMS, PR_PIS, PR_COFINS, VL_DESCONTO, VL_FRETE_ITEM, VL_OUTRAS, PR_DESCONTO, NR_QUANTIDADE,                                                             NR_QUANTIDADE_FATURADA,                                                    NR_QUANTIDADE_SALDO,                                                       NR_QUANTIDADE_FATURAR,                                                     VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, NR_FCI, PR_REDUCAO, VL_ICMS, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_QUANTIDADE_METRAGEM, NR_LARGURA, NR_ESPESSURA, NR_INDICE_PESO, NR_ALTURA, NR_COMPRIMENTO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)SELECT                                " &
                        lbl_Codigo.Text & ", CD_ITEM, CD_ITEM,          CD_VENDEDOR, CD_LOTE, CD_ALMOXARIFADO, CD_MATERIAL, " & Codigo_Usuario &
                        ",  DS_OBS, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_DESCONTO, VL_FRETE_ITEM, VL_OUTRAS, PR_DESCONTO, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_ORCAMENTO,  PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, NR_FCI, PR_REDUCAO, VL_ICMS, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_QUANTIDADE_METRAGEM, NR_LARGURA, NR_ESPESSURA, NR_INDICE_PESO, NR_ALTURA, NR_COMPRIMENTO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " &
                        lbl_Codigo.Text)

                    ' Runs after each insert so that numbering and grid reflect the rows just
                    ' added. This is why it is called again after the services block.
                    Call Ajusta_NrItens()
                    Call Carrega_Grid()
                End If

                st_Pesquisa.Text = "Aguarde... Buscando Serviços do Orçamento."

                Application.DoEvents()

                If Funcoes.Busca_Count("TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO = " & lbl_Codigo.Text) > 0 Then
                    ' Services are stored in the same temp table, marked with X_SERVICO = 1.
                    ' CD_SERVICO and DS_SERVICO go into the material columns, and
                    ' NR_QUANTIDADE_FATURAR starts equal to NR_QUANTIDADE.
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,          CD_IMPORTACAO, CD_ITEM, CD_ITEM_CADASTRO, CD_VENDEDOR, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_OBS, DS_MATERIAL, DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, VL_ISS, X_SERVICO, PR_COMISSAO, VL_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA,NR_QUANTIDADE_FATURAR)SELECT                                " &
                            lbl_Codigo.Text & ", CD_ORCAMENTO,  CD_ITEM, CD_ITEM,         CD_VENDEDOR , CD_SERVICO, " & Codigo_Usuario &
                            ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_OBS, DS_SERVICO,  DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, VL_ISS, 1,         PR_COMISSAO, VL_DESCONTO, CD_USUARIO_AUTORIZOU_DESCONTO, CD_OBRA,NR_QUANTIDADE FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " &
                            lbl_Codigo.Text)

                    Call Ajusta_NrItens()
                    Call Carrega_Grid()
                End If

                ' Partial import is offered only when importing quotes into frm_Notas_Faturamento.
                ' It starts at the first option, and X_Atualiza_Quantidades_Parciais is reset to
                ' False.
                If frm_Importar = "frm_Notas_Faturamento" And cmb_Tipo.Text = "ORÇAMENTOS" Then
                    cmb_Importar_Parcial.Enabled = True
                    lab_Importar_Parcial.Enabled = True
                    cmb_Importar_Parcial.SelectedIndex = 0
                    X_Atualiza_Quantidades_Parciais = False
                Else
                    cmb_Importar_Parcial.Enabled = False
                    lab_Importar_Parcial.Enabled = False
                End If
            End If

            ' Runs whether or not a quote was found.
            Call Verifica_Importa_Obs_Item(Me, 0)
            Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
