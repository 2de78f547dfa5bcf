' Checks an item's discount against the limits of the invoice's payment method and of the
' salesperson. The two payment-method checks read a maximum percent or value from
' TBL_FINANCEIRO_FORMAS_PAGAMENTO. A missing or non-numeric limit counts as zero, meaning no
' limit. If the discount is above the limit, frm_Autoriza_Credito is opened. Unless
' X_Autorizou_Credito is then True, both discount fields are zeroed and reformatted.
' Validar_Desconto_Vendedor hands the salesperson check to Verifica_Desconto_Vendedor.
Imports System.ComponentModel

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    Public Sub Valida_PrDesconto_Forma_Pagamento()

        Dim Vc_Resposta As String = ""

        Dim Cd_Forma_Pagamento As Long

        ' Without a numeric payment method no lookup is made, the answer stays empty and the limit
        ' becomes zero.
        If Long.TryParse(Trim(frm_Notas_Faturamento.txt_FrPagto.Text), Cd_Forma_Pagamento) Then
            Vc_Resposta = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name,
                                             "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                             "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento, "", "")
        End If

        ' Non-numeric answers become 0, and the next test treats 0 as no limit. For example, a
        ' limit of "10" with a discount of 12 opens the authorization, while a limit of "" lets 12
        ' pass.
        If Not IsNumeric(Vc_Resposta) Then
            Vc_Resposta = 0
        End If

        If CDbl(Vc_Resposta) > 0 Then
            ' txt_PrDesconto must hold a number here, because CDbl throws otherwise. This method
            ' has no Try, so the exception reaches the caller.
            If CDbl(txt_PrDesconto.Text) > CDbl(Vc_Resposta) Then

                MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Vc_Resposta, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' These flags are set before frm_Autoriza_Credito is opened. The outcome is then
                ' read from X_Autorizou_Credito.
                Me.X_Verifica_Configuracao = True
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                ' Both discount fields are zeroed, whichever of them broke the limit.
                If Not X_Autorizou_Credito Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Formata_Campos()
                End If
            End If
        End If

    End Sub

    Public Sub Valida_VlDesconto_Forma_Pagamento()

        Dim Vc_Resposta As String = ""

        Dim Cd_Forma_Pagamento As Long

        If Long.TryParse(Trim(frm_Notas_Faturamento.txt_FrPagto.Text), Cd_Forma_Pagamento) Then
            Vc_Resposta = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento, "", "")
        End If

        If Not IsNumeric(Vc_Resposta) Then
            Vc_Resposta = 0
        End If

        ' Same rule as the percent check, but comparing the discount value against
        ' VL_MAXIMO_DESCONTO.
        If CDbl(Vc_Resposta) > 0 Then
            If CDbl(txt_VlDesconto.Text) > CDbl(Vc_Resposta) Then

                MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: " & Vc_Resposta, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.X_Verifica_Configuracao = True
                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Not X_Autorizou_Credito Then
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Formata_Campos()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns an Object holding True or False. txt_PrDesconto is passed as the control itself.
    ''' When the check fails, both discount fields are zeroed before False is returned.
    ''' </summary>
    Public Function Validar_Desconto_Vendedor()

        If Not Verifica_Desconto_Vendedor(frm_Notas_Faturamento.txt_FrPagto.Text, txt_Vendedor.Text, txt_PrDesconto, 0) Then
            txt_PrDesconto.Text = 0
            txt_VlDesconto.Text = 0
            Formata_Campos()
            Return False
        Else

            Return True
        End If

    End Function
End Class
