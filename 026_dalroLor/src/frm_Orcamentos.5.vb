' Validates a quote before it goes ahead, covering the customer's credit and the current user's
' discount ceiling. ValidarCredito reads per-customer and per-status flags from the database,
' marks fields through the main form's ErrorProvider, and returns False when the quote must stop.
' Both methods send rejected cases to frm_Autoriza_Credito. They first set frm_Chamou so that form
' knows who called it, then read X_Autorizou_Credito once it closes.
' ValidarDescontoMaximoSaidasUsuario returns nothing, so its outcome shows only as the error mark
' on the discount field.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Filters
Imports System.Data.Odbc
Imports System.Reflection

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form


    Private Function ValidarCredito() As Boolean
        ' When this setting is on, the customer's receivables with a balance above zero are shown
        ' before any check runs.
        If X_Exibir_Pendecia_Financeira_Orcamentos Then
            Call Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & Val(txt_Cliente.Text) & " AND VL_SALDO > 0", True, True, txt_Status_Situacao.Text)
        End If

        If IsNumeric(txt_Cliente.Text) Then
            ' A missing purchase order number only sets the error icon and does not change the
            ' value the function returns.
            If CBool(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")) = True AndAlso txt_NrOrdemCompra.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Número da Ordem de Compra é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If


        X_Validar_Vendas_APrazo_Orcamento = True
        ' A False from Get_Cliente_Bloqueado is treated as the customer being blocked for credit
        ' sales, and validation ends at once with False.
        If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) AndAlso Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) = False Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Orçamento Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)

            Return False
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

        End If

        If IsNumeric(txt_Status_Situacao.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Valida Limite de Crédito."

            ' Lets the status bar repaint before the database lookup.
            Application.DoEvents()
            If CBool(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "X_VALIDA_LIMITE_CREDITO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")) = True Then


                If IsNumeric(txt_Cliente.Text) Then
                    ' An empty code, as on a quote not yet saved, is passed as 0.
                    If Not Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotal.Text, "TBL_ORCAMENTOS", Faturamento.OrigemPagamento.Orcamento, If(lbl_Cod.Text = "", 0, Convert.ToInt32(lbl_Cod.Text)), txt_Status_Situacao.Text) Then

                        ' The quote is rejected if the user declines this prompt or if the
                        ' authorization form leaves X_Autorizou_Credito False.
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Chamou = Me.Name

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
        End If

        Return True
    End Function

    Private Sub ValidarDescontoMaximoSaidasUsuario()
        ' A limit of zero turns the check off. With a limit of 10 and a discount of 12, the user
        ' is asked for authorization.
        If CDbl(PrMaximoDescontoUsuario) > 0 AndAlso CDbl(txt_PrDesconto.Text) > CDbl(PrMaximoDescontoUsuario) Then
            'Se for superior ao desconto máximo permitido
            If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                ' The suffix tells the authorization form that this request is for a discount
                ' rather than for credit.
                frm_Chamou = Me.Name & "_Desconto_Maximo"

                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Not X_Autorizou_Credito Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub


End Class
