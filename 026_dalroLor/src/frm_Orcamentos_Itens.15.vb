' Handles part of the quote items form: opening search and cost dialogs, totalling the quote's
' items from the database, checking typed discounts against the payment-form limits, and
' recalculating the ST unit value. The discount checks all follow the same steps. They set
' Variaveis.frm_Chamou, open frm_Autoriza_Credito, and then read the shared
' Variaveis.X_Autorizou_Credito flag to decide whether to keep or zero both discount fields. The
' ST recalculation reads rates that the small Obter* setters at the end have stored in
' CamposCalculoInterno, so those setters must run first. Errors in the event handlers go to
' Trata_Erros together with the current method name.
#Region "Imports"

Imports ADODB
Imports Mivorio.Empresarial.Entities.Faturamento

#End Region

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

#Region "Declarações de Variáveis"

#End Region

    ''' <summary>
    ''' Sets the shared Variaveis.frm_Nome before the generic search form opens; the "_Obras" suffix
    ''' tells this request apart from the "_Item" one set by the cost-update button.
    ''' </summary>
    Private Sub btn_obra_Click(sender As Object, e As EventArgs) Handles btn_obra.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Obras"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception

            ' The message passed on combines the exception text with the method name, read through
            ' reflection.
            Trata_Erros(ex.Message.ToString & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When X_Usa_Desconto_Valor is set, both discount fields are locked and reset to "0,00" in
    ''' comma-decimal format. Otherwise they are only re-enabled, and any values typed earlier stay
    ''' as they are.
    ''' </summary>
    Private Sub Usar_Desconto_Vinculado_Forma_Pagamento()

        Try

            If X_Usa_Desconto_Valor Then

                txt_PrDesconto.Enabled = False
                txt_VlDesconto.Enabled = False
                txt_PrDesconto.Text = "0,00"
                txt_VlDesconto.Text = "0,00"

            Else

                txt_PrDesconto.Enabled = True
                txt_VlDesconto.Enabled = True

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message.ToString & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sums quantity, taxes, product value and discount from SEL_ORCAMENTOS_ITENS for the quote in
    ''' ed_Orcamento. A blank pCd_Item totals every item, and a code limits the sum to that one
    ''' item. A non-numeric item or quote code makes CLng throw, which ends in Trata_Erros. With no
    ''' matching rows, the total fields keep their previous values.
    ''' </summary>
    Public Sub Carrega_Valores_Item(ByVal pCd_Item As String)

        Dim RsDados As New ADODB.Recordset

        Dim sSql As String
        Dim sWhere As String

        sSql = ""
        sWhere = ""

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            If Trim(pCd_Item) <> "" Then

                sWhere = " AND (CD_ITEM = " & CLng(pCd_Item) & ") "

            End If

            With RsDados

                If .State = 1 Then .Close()

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' GROUP BY CD_ORCAMENTO with a single-quote filter gives at most one row. ISNULL
                ' keeps a null tax or discount column from turning that sum into null.
                sSql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(ISNULL(VL_PIS,0)) AS VL_PIS, SUM(ISNULL(VL_COFINS,0)) AS VL_COFINS, " & _
                "SUM(ISNULL(VL_TOTAL,0)) AS VL_PRODUTOS, SUM(ISNULL(VL_BASE_ICMS,0)) AS VL_BASE_ICMS, SUM(ISNULL(VL_BASE_ICMS_SUBST,0)) AS VL_BASE_ICMS_SUBST, " & _
                "SUM(ISNULL(VL_ICMS,0)) AS VL_ICMS, SUM(ISNULL(VL_IPI,0)) AS VL_IPI, SUM(ISNULL(VL_ICMS_SUBST,0))  AS VL_ICMS_SUBST, " & _
                "SUM(ISNULL(VL_DESCONTO,0)) AS VL_DESCONTO " & _
                "FROM DBO.SEL_ORCAMENTOS_ITENS " & _
                "WHERE (CD_ORCAMENTO = " & CLng(ed_Orcamento.Text) & ")" & sWhere & " GROUP BY CD_ORCAMENTO"

                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                sSql = String.Empty

                ' RecordCount is reliable here because the cursor is client-side.
                If .RecordCount > 0 Then

                    ed_TotalQuantidade.Text = .Fields.Item("NR_QUANTIDADE").Value
                    ed_TotalVl_ICMS.Text = .Fields.Item("VL_ICMS").Value
                    ed_TotalVl_ICMSSubst.Text = .Fields.Item("VL_ICMS_SUBST").Value
                    ed_TotalVl_IPI.Text = .Fields.Item("Vl_IPI").Value
                    ed_TotalVl_Produtos.Text = .Fields.Item("VL_PRODUTOS").Value
                    ed_TotalVl_Desconto.Text = .Fields.Item("VL_DESCONTO").Value
                    ' The net total is the product sum minus the discount sum; for example,
                    ' VL_PRODUTOS 1000 and VL_DESCONTO 50 give 950.
                    ed_VlTotal_Liquido.Text = CDbl(.Fields.Item("VL_PRODUTOS").Value) - CDbl(.Fields.Item("VL_DESCONTO").Value)

                End If

            End With

            RsDados.Close() : RsDados = Nothing

            ' Called after the raw numbers are written, so it works on the fresh totals.
            Formata_Campos()

        Catch ex As Exception

            Trata_Erros(ex.Message.ToString & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when lbl_ID is not numeric, that is, when no item row is loaded. Merged quotes
    ''' are refused before the cost dialog opens.
    ''' </summary>
    Private Sub btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Atualizar_Valor_Custo_Item_Selecionado.Click

        Try

            If Not IsNumeric(lbl_ID.Text) Then Exit Sub

            If IsLancamentoMesclado() Then

                MsgBox("Orçamento Mesclado. IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Information, My.Application.Info.Title)

                Exit Sub

            End If

            Variaveis.frm_Nome = Me.Name & "_Item"

            Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_Custo_Orcamento)

        Catch ex As Exception

            Trata_Erros(ex.Message.ToString & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The seller's discount rule is checked by Verifica_Desconto_Vendedor, using the payment form
    ''' and seller from frm_Orcamentos. On failure, both discount fields are zeroed,
    ''' Loading_Fim(False) runs and the function returns False. There is no Try here, so exceptions
    ''' reach the caller.
    ''' </summary>
    Public Function Validar_Desconto_Vendedor() As Boolean


        If Not Verifica_Desconto_Vendedor(frm_Orcamentos.txt_FrPagto.Text, frm_Orcamentos.txt_Vendedor.Text, txt_PrDesconto, 0) Then

            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0

            Formata_Campos()

            Loading_Fim(False)

            Return False

        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Reads PR_MAXIMO_DESCONTO for the current payment form; Val turns a non-numeric payment code
    ''' into 0. A missing, non-numeric or non-positive limit means no check. Example: a limit of 10
    ''' and a typed 12 trigger the warning and the authorization dialog.
    ''' </summary>
    Public Sub Valida_PrDesconto_Forma_Pagamento()

        Dim _Maximo_Desconto As String = ""


        _Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                              "PR_MAXIMO_DESCONTO", _
                                              "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                              "CD_FORMA_PAGAMENTO = " & Val(frm_Orcamentos.txt_FrPagto.Text), _
                                              "", "")

        If Not IsNumeric(_Maximo_Desconto) Then _Maximo_Desconto = 0

        If _Maximo_Desconto <= 0 Then Exit Sub


        If CDbl(txt_PrDesconto.Text) > CDbl(_Maximo_Desconto) Then


            MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
            "Percentual Máximo de Desconto Configurado: " & _Maximo_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Variaveis.frm_Chamou = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)


            ' The shared flag is read right after the authorization dialog call. A refusal clears
            ' both the percentage and the value and moves focus to the percentage field, while an
            ' approval leaves the typed discount unchanged.
            If Not Variaveis.X_Autorizou_Credito Then

                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0

                txt_PrDesconto.Focus()

                Formata_Campos()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the percentage check, but against VL_MAXIMO_DESCONTO and txt_VlDesconto. For
    ''' example, a limit of 100 and a typed 150 prompt for authorization.
    ''' </summary>
    Public Sub Valida_VlDesconto_Forma_Pagamento()

        Dim _Maximo_Desconto As String = ""


        _Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, _
                                              "VL_MAXIMO_DESCONTO", _
                                              "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                              "CD_FORMA_PAGAMENTO = " & Val(frm_Orcamentos.txt_FrPagto.Text), _
                                              "", "")

        If Not IsNumeric(_Maximo_Desconto) Then _Maximo_Desconto = 0

        If _Maximo_Desconto <= 0 Then Exit Sub


        If CDbl(txt_VlDesconto.Text) > CDbl(_Maximo_Desconto) Then


            MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
            "Valor Máximo de Desconto Configurado: " & _Maximo_Desconto, MsgBoxStyle.Exclamation, My.Application.Info.Title)

            ' Only this value check sets X_Verifica_Configuracao before opening the authorization
            ' dialog.
            X_Verifica_Configuracao = True

            Variaveis.frm_Chamou = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If Not Variaveis.X_Autorizou_Credito Then

                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0

                txt_PrDesconto.Focus()

                Formata_Campos()

            End If

        End If

    End Sub

    ''' <summary>
    ''' With both flags False, fills the percentage with the payment form's configured maximum and
    ''' derives the value from it. With either flag True, checks the matching field against its
    ''' limit instead. The numeric test below runs before the payment code is concatenated into the
    ''' SQL.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False, _
                                                         Optional X_Verifica_Percentual As Boolean = False)

        Try

            If Not IsNumeric(frm_Orcamentos.txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."
            Application.DoEvents()

            Dim RsDados As New ADODB.Recordset
            Dim sSql As String

            sSql = ""

            With RsDados

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Only payment forms with X_SOMENTE_VENDA = 1 return a row. For any other form,
                ' none of the fields change, and only the status text is updated.
                sSql = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                  "WHERE CD_FORMA_PAGAMENTO = " & frm_Orcamentos.txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"


                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsDados, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then

                    If X_Verifica_Valor = False And X_Verifica_Percentual = False Then

                        txt_PrDesconto.Text = .Fields.Item("PR_MAXIMO_DESCONTO").Value

                        ' Compares the text with 0 through implicit conversion. The value is total
                        ' × percentage / 100, so ed_VlTotal 2000 at 5 gives 100.
                        If txt_PrDesconto.Text > 0 Then

                            txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)

                        Else

                            txt_VlDesconto.Text = 0

                        End If


                    End If


                    ' If credit was already authorized earlier, both limit checks are skipped,
                    ' although the prefill above still runs.
                    If Not Variaveis.X_Autorizou_Credito Then

                        If X_Verifica_Valor Then

                            If CDbl(.Fields.Item("VL_MAXIMO_DESCONTO").Value) > 0 Then

                                If CDbl(txt_VlDesconto.Text) > CDbl(.Fields.Item("VL_MAXIMO_DESCONTO").Value) Then

                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                                    "Valor Máximo de Desconto Configurado: " & .Fields.Item("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    ' The "_Desconto" suffix marks this caller for the
                                    ' authorization form, unlike the plain form name used by the
                                    ' two Valida_* methods.
                                    Variaveis.frm_Chamou = Me.Name & "_Desconto"

                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If Not Variaveis.X_Autorizou_Credito Then

                                        ' A refusal leaves an ErrorProvider icon on the offending
                                        ' field; an approval clears the icon with an empty
                                        ' message.
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)

                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0

                                        txt_VlDesconto.Focus()

                                    Else

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)

                                    End If

                                End If

                            End If

                        End If

                        If X_Verifica_Percentual Then

                            If CDbl(.Fields.Item("PR_MAXIMO_DESCONTO").Value) > 0 Then

                                If CDbl(txt_PrDesconto.Text) > CDbl(.Fields.Item("PR_MAXIMO_DESCONTO").Value) Then

                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbCrLf & _
                                    "Percentual Máximo de Desconto Configurado: " & .Fields.Item("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    Variaveis.frm_Chamou = Me.Name & "_Desconto"

                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                    If Not Variaveis.X_Autorizou_Credito Then

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)

                                        txt_PrDesconto.Text = 0
                                        txt_VlDesconto.Text = 0

                                        txt_PrDesconto.Focus()

                                    Else

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Runs only when a payment-form row was found.
                    Formata_Campos()

                End If

                .Close()

            End With

            RsDados = Nothing

            ' Reports on frm_Principal's status bar, unlike Carrega_Valores_Item, which uses this
            ' form's own st_Status.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message.ToString & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlUnitario_TextChanged(sender As Object, e As EventArgs) Handles txt_VlUnitario.TextChanged
        ' Keeps valorUnitarioSugerido in step with every edit; text that doesn't parse stores 0.
        valorUnitarioSugerido = ToDecimal(txt_VlUnitario.Text, 0D)
    End Sub

    Private Sub txt_ValorUnitarioSt_GotFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.GotFocus
        ComFocus(Me, txt_ValorUnitarioSt, "Valor Unitário St.", 0)
    End Sub

    Private Sub txt_ValorUnitarioSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorUnitarioSt.KeyPress
        ' The typed key is replaced by whatever character code NumerosD returns for it, given the
        ' active control's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_ValorUnitarioSt_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.LostFocus
        SemFocus(Me, txt_ValorUnitarioSt, 1)
    End Sub

    Private Sub txt_ValorUnitarioSt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ValorUnitarioSt.Validating
        ' Recalculates the ST unit value whenever the field is left through validation.
        AtualizarValorUnitarioSt()
    End Sub

    Private Sub ObterTextoValorUnitarioSt()

        ' Builds the helper from the two unit-price boxes and the FCP ST value that _fcpServico
        ' computes for this quote, item, product, CME and client with origin Faturamento. It then
        ' writes the result to lbl_valorUnitarioSt, with the quantity as 0 if it does not parse.
        Dim objValorUnitarioSt = New ValorUnitarioSt(txt_ValorUnitarioSt, txt_VlUnitario, _fcpServico.CalcularFcpSt(ed_Orcamento.Text, ed_Item.Text, txt_Produto.Text, ToInteger(Cod_CME, 0), ed_Cliente.Text, Mivorio.Empresarial.Negocios.Fcp.[Enum].OrigemLancamento.Faturamento).ValorFcpSt)
        objValorUnitarioSt.callObterTextoValorUnitarioSt(lbl_valorUnitarioSt, ToDecimal(txt_NrQuantidade.Text, 0D))

    End Sub

    Private Function ObterValorUnitarioSt(Optional cdProduto As Integer = 0) As Decimal

        Dim objValorUnitarioSt = New ValorUnitarioSt()
        ' The lookup uses the quote number and the product in txt_Produto.
        Return objValorUnitarioSt.callObterValorUnitarioStOrcamento(ed_Orcamento.Text, txt_Produto.Text)

    End Function

    Private Sub AtualizarValorUnitarioSt()

        ' Runs only for a numeric product code with a non-empty CME lookup result.
        If IsNumeric(txt_Produto.Text) AndAlso Busca_CME_Natureza().ToString() <> "" Then

            ' The rates are captured before Get_Impostos runs, so the previous unit value and the
            ' grid rates come from the state before that call. The ICMS rate passed on ends up
            ' equal to the typed txt_AliquotaICMS value, whether or not it matches the grid rate.
            Dim camposParaOCalculo As New CamposCalculoValorUnitarioSt With {
                .ed_PrMargem_ST = Me.CamposCalculoInterno.aliquotaMargemStGradeTributaria,
                .ed_AliquotaICMS_ST = Me.CamposCalculoInterno.aliquotaIcmsStGradeTributaria,
                .txt_PrReducaoST = Me.CamposCalculoInterno.reducaoIcmsStGradeTributaria,
                .txt_PrReducao = Me.CamposCalculoInterno.reducaoIcmsGradeTributaria,
                .aliquotaIpi = ToDecimal(txt_AliquotaIPI.Text, 0D),
                .txt_Aliquota_ICMS = IIf((Me.CamposCalculoInterno.aliquotaIcmsGradeTributaria <> ToDecimal(txt_AliquotaICMS.Text, 0D)), ToDecimal(txt_AliquotaICMS.Text, 0D), Me.CamposCalculoInterno.aliquotaIcmsGradeTributaria),
                .valorUnitarioAnterior = ToDecimal(txt_VlUnitario.Text, 0D)
            }


            isEvento = False
            Get_Impostos()

            ' Busca_CME_Natureza runs again only if Cod_CME is still not numeric after
            ' Get_Impostos, so the FCP calls below get a CME code.
            If Not IsNumeric(Cod_CME) Then
                Busca_CME_Natureza()
            End If

            Dim objValorUnitarioSt As New ValorUnitarioSt(OrigemPagamento.Orcamento, ed_Orcamento.Text)

            Dim fcpST = _fcpServico.CalcularPercentualFcpSt(txt_Produto.Text, Cod_CME, ed_Cliente.Text, 0)

            ' Hands over the rate snapshot, the target controls, VlUnitarioValidating as a
            ' callback, and the FCP ST and FCP percentages for the product, CME and client.
            objValorUnitarioSt.callAtualizarValorUnitarioSt(camposParaOCalculo, txt_VlUnitario, lbl_valorUnitarioSt, AddressOf VlUnitarioValidating, txt_ValorUnitarioSt, fcpST, _fcpServico.CalcularPercentualFcp(txt_Produto.Text, Cod_CME, ed_Cliente.Text), Cod_CME, txt_Produto.Text)

            Formata_Campos()

        End If

    End Sub

    ''' <summary>
    ''' These setters fill CamposCalculoInterno with the tax-grid rates read by
    ''' AtualizarValorUnitarioSt. Calling one without an argument resets its rate to 0.
    ''' </summary>
    Private Sub ObterAliquotaIcmsStInterno(Optional aliquotaIcmsSt As Decimal = 0)
        Me.CamposCalculoInterno.aliquotaIcmsStGradeTributaria = aliquotaIcmsSt
    End Sub

    Private Sub ObterAliquotaMargemStInterno(Optional aliquotaMargemSt As Decimal = 0)
        Me.CamposCalculoInterno.aliquotaMargemStGradeTributaria = aliquotaMargemSt
    End Sub

    ''' <summary>
    ''' Keeps the plain ICMS reduction apart from the ST reduction set by ObterReducaoIcmsSt; the
    ''' two feed txt_PrReducao and txt_PrReducaoST respectively.
    ''' </summary>
    Private Sub ObterReducaoIcms(Optional reducaoIcms As Decimal = 0)
        Me.CamposCalculoInterno.reducaoIcmsGradeTributaria = reducaoIcms
    End Sub

    Private Sub ObterReducaoIcmsSt(Optional reducaoIcmsSt As Decimal = 0)
        Me.CamposCalculoInterno.reducaoIcmsStGradeTributaria = reducaoIcmsSt
    End Sub

    ''' <summary>
    ''' The grid ICMS rate stored here is compared with the typed rate when the calculation fields
    ''' are built.
    ''' </summary>
    Private Sub ObterAliquotaIcms(Optional aliquotaIcms As Decimal = 0)
        Me.CamposCalculoInterno.aliquotaIcmsGradeTributaria = aliquotaIcms
    End Sub

End Class
