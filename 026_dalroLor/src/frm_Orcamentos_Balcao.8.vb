' Part of the counter-quote form: it starts a new quote, reprices every item and service line of
' the current quote for the selected payment method, and checks a payment method's discount
' limits. Novo may offer to save pending changes, then resets the form and reloads the empty items
' grid. Atualizar_Venda_Indice_FrPagto walks the quote's item and service recordsets. For each row
' it rebuilds the unit price through a chain of price lookups, applies the payment-method index,
' writes the row back, and then calls GravarMD5 once per table.
' Get_Verifica_Percentual_Desconto_FrPagto reads the payment method's limits and may clear the
' discount or show the credit authorization form. After that form it re-reads the shared
' X_Autorizou_Credito flag, which Novo clears.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Comando 0 is the only value that checks the New button and may offer a save; Comando 2 only
    ''' closes an open header recordset; any other value goes straight to the reset steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            ' Lets the status bar repaint before the reset work blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' Cleared here so that a discount authorization granted on the previous record does
            ' not let the new record skip the limit checks in
            ' Get_Verifica_Percentual_Desconto_FrPagto.
            X_Autorizou_Credito = False


            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub


                ' A disabled Edit button is taken as a record still being edited, so the user is
                ' offered a save before its contents are reset.
                If Not btn_Editar.Enabled Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Me.Gravar(0)

                    End If

                End If

            End If


            If Comando = 2 Then

                ' State 1 means the recordset is open; closing an already closed one would raise
                ' an error.
                If TbCabecalho.State = 1 Then TbCabecalho.Close()

            End If


            Call Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes_Itens(1)


            Call Controla_Botoes(1)


            Call Set_Informacoes_Extras(Me, -1, New Opcoes_Informacoes_Extras(True))


            ' An empty customer field is passed as 0, because CInt on an empty string would throw.
            Call _funcoesGenericasEnderecoEntrega.ExibirEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, btnEnderecoEntrega, pnlEnderecoEntrega, If(txt_Cliente.Text = "", CInt(0), CInt(txt_Cliente.Text)), False, Nothing)


            ' The current grid row is reset to the first position before the items grid is
            ' reloaded.
            Linha_Atual = 0

            Call Carrega_Grid_Itens()


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Failures anywhere above go to Trata_Erros with this method's name appended, so the
            ' status text can remain on the "Aguarde" message.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub Atualizar_Venda_Indice_FrPagto(Codigo_Lancamento As String)

        Try

            Dim TbItens As New Recordset
            Dim TbServico As New Recordset

            Dim Qry As String = String.Empty
            Dim Valor_Venda As String = String.Empty
            Dim VL_Quant As String = String.Empty
            Dim Valor_Desconto As String = String.Empty
            Dim Perc_Desconto As String = String.Empty
            Dim VL_M2 As String = String.Empty
            Dim Nr_Quant_Itens As String = String.Empty


            With TbItens

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' The quote code comes from lbl_Cod; if it is not numeric, CLng throws and the
                ' outer handler reports it before any row is repriced.
                Qry = "SELECT * FROM dbo.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & CLng(lbl_Cod.Text)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, TbItens, Qry)

                ' Read once per call for the current company and branch, before the loop; it
                ' decides only whether a promotional price replaces the table price.
                Dim AtualizarValoresTabelaPrecoAlterarFrPagto As Boolean = Repositorio.BuscarPorQuery(Of Boolean)($"SELECT X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        VL_Quant = TbItens.Fields("NR_QUANTIDADE").Value

                        Valor_Desconto = TbItens.Fields("VL_DESCONTO").Value

                        Perc_Desconto = TbItens.Fields("PR_DESCONTO").Value

                        VL_M2 = TbItens.Fields("VL_M2").Value


                        ' When Get_Valor_Venda_Carteira(2) returns 2, the base price is
                        ' VL_VENDA_DOIS; any other result uses VL_VENDA.
                        If Get_Valor_Venda_Carteira(2) = 2 Then

                            Valor_Venda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_VENDA_DOIS", "SEL_MATERIAIS", "CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value, "", "")

                        Else

                            Valor_Venda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_VENDA", "SEL_MATERIAIS", "CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value, "", "")

                        End If


                        ' Each step receives the previous price and may replace it, so order
                        ' matters: base price, branch price table, then the header price table,
                        ' which is used only when txt_Tabela_Preco holds a number.
                        Valor_Venda = Get_Tabela_Preco_Filial(TbItens.Fields("CD_MATERIAL").Value, Valor_Venda, lbl_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "")


                        If IsNumeric(txt_Tabela_Preco.Text) Then

                            Valor_Venda = Get_Tabela_Preco_Cabecalho_Lcto(TbItens.Fields("CD_MATERIAL").Value, Valor_Venda, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "", txt_Carteira.Text, "")

                        End If


                        If ProdutoEstaEmPromocao(.Fields("CD_MATERIAL").Value, txt_FrPagto.Text) Then

                            ' A product on promotion keeps its table price unless the
                            ' configuration flag is set.
                            If AtualizarValoresTabelaPrecoAlterarFrPagto Then Valor_Venda = ObterValorPromocionalProduto(.Fields("CD_MATERIAL").Value, txt_FrPagto.Text)

                        End If


                        ' A zero price falls back to the line's stored VL_UNITARIO. For example, a
                        ' material with no price anywhere but stored at 12.50 goes into the index
                        ' calculation as 12.50 instead of 0.
                        If CDbl(Valor_Venda) = 0 Then Valor_Venda = Busca_Campo_Tabela("", Me.Name, "VL_UNITARIO", "TBL_ORCAMENTOS_ITENS", $"CD_ORCAMENTO = {CLng(txt_Codigo.Text)} AND CD_MATERIAL = {TbItens.Fields("CD_MATERIAL").Value} AND CD_ITEM = {TbItens.Fields("CD_ITEM").Value}", "", "")


                        ' The payment-method percentage and calculation method are form-level
                        ' values; the strings passed here are the ones written to the row right
                        ' after the call.
                        Call Calcula_Venda_Indice_FrPagto(Me, Valor_Venda, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, VL_Quant, Valor_Desconto, Perc_Desconto)


                        .Fields("VL_UNITARIO").Value = CDbl(Valor_Venda)

                        ' Gross and net unit price are both set to the recalculated price.
                        .Fields("VL_UNITARIO_LIQUIDO").Value = CDbl(Valor_Venda)

                        .Fields("VL_DESCONTO").Value = CDbl(Valor_Desconto)

                        .Fields("PR_DESCONTO").Value = CDbl(Perc_Desconto)

                        ' Area-priced lines multiply by VL_M2: quantity 2, VL_M2 3.5 and price 10
                        ' give 70, while VL_M2 0 gives 2 × 10 = 20.
                        If CDbl(VL_M2) > 0 Then
                            .Fields("VL_TOTAL").Value = CDbl(VL_Quant) * CDbl(VL_M2) * CDbl(Valor_Venda)
                        Else
                            .Fields("VL_TOTAL").Value = CDbl(VL_Quant) * CDbl(Valor_Venda)
                        End If

                        ' Each row is saved as soon as it is recalculated, so an error midway
                        ' leaves earlier rows already repriced.
                        .Update()


                        Call Atualiza_Registro_D4(lbl_Cod.Text, TbItens.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", IsNumeric(lbl_Cod.Text), If(IsNumeric(lbl_Cod.Text), 1, 0))


                        .MoveNext()

                    Loop

                End If

                .Close()

                TbItens = Nothing

            End With


            ' Runs once for the whole quote, after every item row has been updated and the
            ' recordset closed.
            Call GravarMD5($"CD_ORCAMENTO = {CLng(txt_Codigo.Text)}", "TBL_ORCAMENTOS_ITENS", "")


            With TbServico

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Service lines follow a shorter path: one price column, no numeric check before
                ' the header table lookup, no promotion, no zero fallback and no area factor.
                Qry = "SELECT * FROM dbo.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & CLng(lbl_Cod.Text)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, TbServico, Qry)


                If .RecordCount > 0 Then

                    Do While Not .EOF


                        VL_Quant = .Fields("NR_QUANTIDADE").Value


                        Valor_Venda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_VENDA", "SEL_SERVICOS", "CD_SERVICO = " & TbServico.Fields("CD_SERVICO").Value, "", "")


                        Valor_Venda = Get_Tabela_Preco_Filial(TbServico.Fields("CD_SERVICO").Value, Valor_Venda, lbl_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "")

                        Valor_Venda = Get_Tabela_Preco_Cabecalho_Lcto(TbServico.Fields("CD_SERVICO").Value, Valor_Venda, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "", txt_Carteira.Text, "")


                        Call Calcula_Venda_Indice_FrPagto(Me, Valor_Venda, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, VL_Quant, Valor_Desconto, Perc_Desconto)


                        .Fields("VL_UNITARIO").Value = CDbl(Valor_Venda)

                        ' For example, quantity 3 at 40 gives a total of 120.
                        .Fields("VL_TOTAL").Value = CDbl(VL_Quant) * CDbl(Valor_Venda)


                        .Update()


                        Call Atualiza_Registro_D4(lbl_Cod.Text, TbServico.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO", IsNumeric(lbl_Cod.Text), If(IsNumeric(lbl_Cod.Text), 1, 0))


                        .MoveNext()

                    Loop

                End If

                .Close()

                TbItens = Nothing

            End With


            ' Called after the services loop, mirroring the call made for the items table.
            Call GravarMD5($"CD_ORCAMENTO = {CLng(txt_Codigo.Text)}", "TBL_ORCAMENTOS_SERVICOS", "")

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' X_Verifica_Valor and X_Verifica_Percentual choose which limit is enforced; origem 1 also
    ''' loads the suggested discount.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional ByVal X_Verifica_Valor As Boolean = False, Optional ByVal X_Verifica_Percentual As Boolean = False, Optional ByVal origem As Integer = 0)

        Try

            ' Without a numeric payment method, nothing is read or changed.
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."

            System.Windows.Forms.Application.DoEvents()


            Dim TbVerifica As New Recordset

            Dim Qry As String = ""

            With TbVerifica

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Only payment methods with X_SOMENTE_VENDA = 1 return a row; otherwise
                ' RecordCount is 0, and the method just closes the recordset and sets the status.
                Qry = "SELECT VL_MAXIMO_DESCONTO, PR_MAXIMO_DESCONTO, PR_DESCONTO_SUGERIDO, VL_MINIMO_VENDA_PERMITIR_DESCONTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " +
                      "WHERE CD_FORMA_PAGAMENTO = " + txt_FrPagto.Text + " AND (X_SOMENTE_VENDA = 1)"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVerifica, Qry)


                Qry = String.Empty


                If .RecordCount > 0 Then


                    ' The minimum-sale rule applies only when a positive minimum is configured and
                    ' a discount exists. Example: minimum 500, products 300 plus services 150
                    ' gives 450, below 500, so both discount fields are zeroed and the method
                    ' returns before any limit check.
                    If CDbl(TbVerifica.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 Then

                        If CDbl(txt_PrDesconto.Text) > 0 Or CDbl(txt_VlDesconto.Text) > 0 Then

                            If CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text) < CDbl(TbVerifica.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then

                                MsgBox("DESCONTO NÃO PERMITIDO!" + vbNewLine +
                                       "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" + vbNewLine +
                                       "Total Produtos/Serviços: " + Format(CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text), "Standard") + vbNewLine +
                                       "Valor Mínimo de Venda: " + Format(CDbl(TbVerifica.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                txt_PrDesconto.Text = 0

                                txt_VlDesconto.Text = 0

                                Call Formata_Campos()

                                .Close()

                                frm_Principal.st_Status.Text = "Pronto."

                                Exit Sub

                            End If

                        End If

                    End If


                    ' The suggested percentage is applied to products only. For example, 5% of
                    ' products worth 200 gives a discount value of 10, even if there are services.
                    If CInt(origem) = 1 Then

                        If CDbl(TbVerifica.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then

                            txt_PrDesconto.Text = TbVerifica.Fields("PR_DESCONTO_SUGERIDO").Value

                            If CDbl(txt_PrDesconto.Text) > 0 Then

                                txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(txt_PrDesconto.Text) / 100)

                            Else

                                txt_VlDesconto.Text = 0

                            End If

                        End If

                    End If


                    ' Once credit has been authorized for this record, both limit checks are
                    ' skipped until Novo clears the flag.
                    If Not X_Autorizou_Credito Then

                        If X_Verifica_Valor Then

                            If CDbl(TbVerifica.Fields("VL_MAXIMO_DESCONTO").Value) > 0 Then

                                ' A configured maximum of 0 means no value limit.
                                If CDbl(txt_VlDesconto.Text) > CDbl(TbVerifica.Fields("VL_MAXIMO_DESCONTO").Value) Then

                                    MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." + vbNewLine +
                                           "Valor Máximo de Desconto Configurado: " & TbVerifica.Fields("VL_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)


                                    ' frm_Chamou identifies the caller to the authorization form;
                                    ' after that form is shown, X_Autorizou_Credito is read again
                                    ' to see whether it was granted.
                                    frm_Chamou = Me.Name + "_Desconto"


                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)


                                    If Not X_Autorizou_Credito Then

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

                            If CDbl(TbVerifica.Fields("PR_MAXIMO_DESCONTO").Value) > 0 Then

                                ' The percentage is rounded to two decimals before comparing, so
                                ' 10.004 becomes 10.00 and passes a maximum of 10.
                                If Math.Round(Double.Parse(txt_PrDesconto.Text), 2) > CDbl(TbVerifica.Fields("PR_MAXIMO_DESCONTO").Value) Then

                                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." + vbNewLine +
                                           "Percentual Máximo de Desconto Configurado: " & TbVerifica.Fields("PR_MAXIMO_DESCONTO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)


                                    frm_Chamou = Me.Name + "_Desconto"


                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)


                                    If Not X_Autorizou_Credito Then

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual.", ErrorIconAlignment.MiddleLeft)


                                        txt_PrDesconto.Text = 0

                                        txt_VlDesconto.Text = 0

                                        ' A refused authorization also clears any previously
                                        ' recorded authorizing user.
                                        Cd_Usuario_Autorizou = ""


                                        txt_PrDesconto.Focus()

                                    Else

                                        ' Requery reloads the header so that the authorizing user
                                        ' recorded for the quote can be read; a null value becomes
                                        ' an empty string.
                                        TbCabecalho.Requery(-1)

                                        Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)

                                        Cd_Usuario_Autorizou = If(IsDBNull(TbCabecalho.Fields("CD_USUARIO_AUTORIZOU").Value), "", TbCabecalho.Fields("CD_USUARIO_AUTORIZOU").Value)

                                    End If

                                End If

                            End If

                        End If

                    End If


                    ' Field formatting is reapplied only when the payment method returned a row.
                    Call Formata_Campos()

                End If


                .Close()

            End With

            TbVerifica = Nothing


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
