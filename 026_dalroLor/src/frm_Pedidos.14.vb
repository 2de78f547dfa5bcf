' Gathers three checks the order form runs against the database before saving or pricing an order:
' a per-branch minimum order value, the currency exchange rate, and stock availability for a
' product. Each reports progress through frm_Principal.st_Status and calls Application.DoEvents so
' the label repaints before the slower queries run. Each sends exceptions to Trata_Erros instead
' of letting them escape. The two Boolean functions tell the caller whether to go on, and may show
' a message box first.
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the total is zero or less, the branch has no row in
    ''' TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS, the total meets the minimum, or the user confirms and
    ''' authorization succeeds. After a caught exception there is no Return, so VB yields the
    ''' Boolean default False.
    ''' </summary>
    Private Function Verifica_Minimo_Pedido() As Boolean
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Filial Usa Valor Mínimo para Pedidos."
            Application.DoEvents()

            '********************************************************************************************************
            ' Validação de Valor Mínimo de Pedido para Filiais que Usam Bloquear
            '********************************************************************************************************
            If ed_VlTotalNF.Text > 0 Then

                ' Long.Parse of the branch and client codes throws into the Catch if those boxes
                ' do not hold integers.
                Dim X_Cd_Filial As Long = Long.Parse(ed_Filial.Text)

                If Busca_Count("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & X_Cd_Filial) > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Mínimo para Emissão do Pedido."
                    Application.DoEvents()

                    Dim X_Cd_Cliente As Long = Long.Parse(txt_Cliente.Text)

                    Dim X_CPF_CNPJ As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & X_Cd_Cliente, "", "")
                    Dim X_Valor_Minimo As String = ""

                    ' A formatted CNPJ such as 12.345.678/0001-90 is 18 characters and a formatted
                    ' CPF 14, so the length picks the legal-entity (PJ) or individual (PF)
                    ' minimum.
                    If Len(X_CPF_CNPJ) >= 18 Then
                        X_Valor_Minimo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MINIMO_PEDIDO_PJ", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & X_Cd_Filial, "", "")
                    Else
                        X_Valor_Minimo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MINIMO_PEDIDO_PF", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & X_Cd_Filial, "", "")
                    End If

                    ' Example: a total of 150 against a minimum of 200 asks for authorization,
                    ' while 250 goes straight to Return True. An empty minimum makes CDbl throw.
                    If CDbl(ed_VlTotalNF.Text) < CDbl(X_Valor_Minimo) Then
                        If MsgBox("Valor do Pedido Abaixo do Mínimo Permitido!" & vbNewLine & vbNewLine &
                                   "DESEJA AUTORIZAR EMISSÃO DO PEDIDO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            ' Set before the authorization form opens; the outcome is read
                            ' afterwards from X_Autorizou_Credito.
                            Variaveis.frm_Chamou = Me.Name & "_Valor_Minimo"

                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                            If Not X_Autorizou_Credito Then
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    End If

                End If

            End If

            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Fills txt_VlCotacao for the currency in txt_Moeda. It returns without changes unless the
    ''' currency code is numeric and the emission date parses.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()

        Try

            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub

            If Not IsDate(txt_DtEmissao.Text) Then Exit Sub

            ' Runs before the lookup and again after the rate is written, so the new value is
            ' formatted too.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            ' Only positive rates count. The TOP 1 and ORDER BY DT_COTACAO DESC arguments return
            ' the newest one, and the emission date is not part of the filter.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & " ") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no stored rate, it falls back to 1, written with a comma decimal separator
                ' and four places.
                txt_VlCotacao.Text = "1,0000"
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only after a shortfall message. Disabled checking, no stock row, or an
    ''' exception before a shortfall all give True. The order number comes from lbl_Cod, not
    ''' Cod_Pedido.
    ''' </summary>
    Private Function Validar_Estoque(ByVal Cod_Produto As String, ByVal Cod_Pedido As String, ByVal Cod_Lote As String) As Boolean

        Dim X_Retorno As Boolean = True

        Try

            If X_Valida_Estoque Then

                Dim RsPedidos_Itens As New DataSet

                ' A numeric lot code uses the per-lot stock query. Otherwise it uses the product's
                ' stock at Codigo_Filial.
                If Not IsNumeric(Cod_Lote) Then
                    RsPedidos_Itens = Get_Estoque_Produto(Cod_Produto, Codigo_Filial, "")
                Else
                    RsPedidos_Itens = Get_Estoque_Produto_Lotes(Cod_Produto, Cod_Lote, False)
                End If

                If RsPedidos_Itens.Tables.Count > 0 AndAlso
                   RsPedidos_Itens.Tables(0).Rows.Count > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Quantidade Produto - " & lbl_Cod.Text & "."
                    Application.DoEvents()

                    Dim X_Cd_Material As Long = Long.Parse(Cod_Produto)
                    Dim X_Cd_Pedido As Long = Long.Parse(lbl_Cod.Text)

                    ' Adds up this product across every line of the current order, so repeated
                    ' lines count together.
                    Dim X_Qt_Pedido_Atual As String = Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_PEDIDOS_ITENS", "CD_MATERIAL = " & X_Cd_Material & " AND CD_PEDIDO = " & X_Cd_Pedido)

                    ' When set, quantities held by other orders that are neither finalized nor
                    ' lost are added before the comparison.
                    If X_Valida_Estoque_Quantidade_Anterior Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Pedidos Pendentes."
                        Application.DoEvents()

                        Dim X_Qt_Pendentes As String = ""

                        If Not IsNumeric(Cod_Lote) Then
                            X_Qt_Pendentes = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & X_Cd_Material & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND CD_PEDIDO <> " & X_Cd_Pedido)
                        Else
                            X_Qt_Pendentes = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & X_Cd_Material & " AND CD_LOTE = " & Long.Parse(Cod_Lote) & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND CD_PEDIDO <> " & X_Cd_Pedido)
                        End If

                        ' An empty sum, meaning no other pending orders, becomes 0 so CDbl does
                        ' not throw.
                        If Not IsNumeric(X_Qt_Pendentes) Then
                            X_Qt_Pendentes = "0"
                        End If

                        ' Example: 5 on this order plus 4 pending elsewhere is 9, above a stock of
                        ' 8, so the warning shows and the result is False. With a stock of 9 the
                        ' check passes.
                        If (CDbl(X_Qt_Pedido_Atual) + CDbl(X_Qt_Pendentes)) > CDbl(RsPedidos_Itens.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) Then
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine &
                               "Quantidade Disponível: " & Format(CDbl(RsPedidos_Itens.Tables(0).Rows(0)("NR_ESTOQUE").ToString()), "Standard") & vbNewLine &
                               "Outros Pedidos: " & Format(CDbl(X_Qt_Pendentes), "Standard") & vbNewLine &
                               "Quantidade Solicitada: " & Format(CDbl(X_Qt_Pedido_Atual), "Standard"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            ' Loading_Fim runs only in this pending-orders branch.
                            Call Loading_Fim(False)
                            X_Retorno = False
                        End If

                    Else

                        ' Without pending orders, only this order's own total is compared with
                        ' stock.
                        If CDbl(X_Qt_Pedido_Atual) > CDbl(RsPedidos_Itens.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) Then
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine &
                               "Quantidade Disponível: " & Format(CDbl(RsPedidos_Itens.Tables(0).Rows(0)("NR_ESTOQUE").ToString()), "Standard") & vbNewLine &
                               "Quantidade Solicitada: " & Format(CDbl(X_Qt_Pedido_Atual), "Standard"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            X_Retorno = False
                        End If

                    End If

                End If

            End If

            Return X_Retorno

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Still True unless a shortfall was already found.
            Return X_Retorno
        End Try

    End Function

End Class
