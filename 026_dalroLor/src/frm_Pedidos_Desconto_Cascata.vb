' Lets the user type a chain of percentages joined by "+" and applies them one after another to a
' total taken from the form that opened this one. It then writes the discount value, the combined
' percentage and the typed chain back to that form. Load reads the caller's name from the shared
' frm_Chamou variable and keeps its own copy, because that shared variable is cleared and reused
' later. The Validating handler of the percentage box does the arithmetic and checks the payment
' method's limits, calling ObterAutorizacaoDesconto when one is exceeded. cmd_Calcular_Click then
' copies the results back and closes.
Imports System.ComponentModel

Public Class frm_Pedidos_Desconto_Cascata

    ''' <summary>
    ''' Name of the calling form, captured in Load; every later Select Case in this form branches on
    ''' it instead of the shared frm_Chamou.
    ''' </summary>
    Dim frm_Chamou_Desconto As String = ""
    ''' <summary>
    ''' Combined discount percentage as text, written by the Validating handler and read by
    ''' cmd_Calcular_Click; reset to zero whenever an authorization is refused.
    ''' </summary>
    Dim Vl_Soma_Descontos As String = "0"

    ''' <summary>
    ''' Takes the toolbar image list and the Help and Exit button icons from the main form, so
    ''' frm_Principal must already be loaded.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Normalises the discount and total boxes to two decimals with thousands separators; called
    ''' after each recalculation so the user always sees formatted values.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Pesquisa.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text is replaced by 0 first so the CDbl calls below cannot throw on an
            ' empty or garbled box.
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(ed_VlTotalNF.Text) Then ed_VlTotalNF.Text = 0

            txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
            ed_VlTotalNF.Text = Format(CDbl(ed_VlTotalNF.Text), "#,##0.00")

            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears both shared form-name variables so the next form to open does not inherit this form
    ''' as its caller.
    ''' </summary>
    Private Sub frm_Pedidos_Desconto_Cascata_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Pedidos_Desconto_Cascata_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Only the configured exit key without Shift closes the form; btn_Sair_Click sends the
            ' same key, so both paths close through here.
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Pedidos_Desconto_Cascata_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Enter moves focus to the next control through Enter_Tab; Esc closes the form without
            ' copying anything back.
            Select Case (Asc(e.KeyChar))
                Case 13
                    Call Enter_Tab(Me, e)
                Case 27
                    Me.Close()

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Pedidos_Desconto_Cascata_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' The caller name must be copied before frm_Chamou is blanked, because the shared
            ' variable is reused by other forms, including the authorization form.
            frm_Chamou_Desconto = frm_Chamou
            frm_Chamou = ""


            ' Seeds the displayed total from the caller's fields; header-level callers add
            ' products and services, while item-level callers use their products total alone.
            Select Case frm_Chamou_Desconto

                Case "frm_Pedidos"
                    ed_VlTotalNF.Text = CDbl(frm_Pedidos.ed_VlProdutos.Text) + CDbl(frm_Pedidos.ed_VlServicos.Text)

                Case "frm_Pedidos_Itens"
                    ed_VlTotalNF.Text = CDbl(frm_Pedidos_Itens.ed_TotalVl_Produtos.Text)

                Case "frm_Pre_Venda_Itens"
                    ed_VlTotalNF.Text = CDbl(frm_Pre_Venda_Itens.ed_TotalVl_Produtos.Text)

                Case "frm_Pre_Venda_Simplificado"
                    ed_VlTotalNF.Text = CDbl(frm_Pre_Venda_Simplificado.ed_VlProdutos.Text)

                Case "frm_Orcamentos_Itens"
                    ed_VlTotalNF.Text = CDbl(frm_Orcamentos_Itens.ed_TotalVl_Produtos.Text)

                Case "frm_Orcamentos"
                    ed_VlTotalNF.Text = CDbl(frm_Orcamentos.ed_VlProdutos.Text) + CDbl(frm_Orcamentos.ed_VlServicos.Text)

                Case "frm_Notas_Faturamento_Itens"
                    ed_VlTotalNF.Text = CDbl(frm_Notas_Faturamento_Itens.ed_TotalVl_Produtos.Text)

                Case "frm_Orcamentos_Balcao_Cabecalho"
                    ed_VlTotalNF.Text = CDbl(frm_Orcamentos_Balcao.ed_VlProdutos.Text) + CDbl(frm_Orcamentos_Balcao.ed_VlServicos.Text)

                Case "frm_Orcamentos_Balcao_Itens"
                    ed_VlTotalNF.Text = CDbl(frm_Orcamentos_Balcao.ed_VlTotal.Text)

            End Select

            ' Images, toolbar tips and saved settings load after the total is set, and
            ' Formata_Campos runs last so the seeded total shows formatted.
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Pedidos_Desconto_Cascata_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Load blanked frm_Chamou, so once the form is visible the shared variable is refilled
            ' from frm_Nome when it is still empty.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Simulates pressing the exit key, so the button closes the form through the same
            ' KeyDown path as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a hint and focus styling on the percentage box through the shared ComFocus helper;
    ''' SemFocus below undoes it when focus leaves.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDescontoCascata.GotFocus
        Call ComFocus(Me, txt_PrDescontoCascata, "Informe a Quantidade.", 0)

    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDescontoCascata.LostFocus
        Call SemFocus(Me, txt_PrDescontoCascata, 1)
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_PrDescontoCascata.KeyPress
        e.KeyChar = Convert.ToChar(Convert.ToInt32(e.KeyChar))
    End Sub
    ''' <summary>
    ''' Recalculates the discount every time the percentage box loses focus. It reads the caller's
    ''' totals and payment method again, so changes made there since Load are picked up.
    ''' </summary>
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDescontoCascata.Validating
        Dim Vetor() As String = Nothing
        Dim Vl_Total As String = "0"
        Dim Forma_Pagto As New FormaDePagamento()
        Dim Vl_Total_Produtos As Double = 0

        Try
            ' Cleared at the start so an exception partway through cannot leave an earlier entry's
            ' percentage for cmd_Calcular_Click.
            Vl_Soma_Descontos = "0"

            Select Case frm_Chamou_Desconto

                Case "frm_Pedidos"
                    Vl_Total = CDbl(frm_Pedidos.ed_VlProdutos.Text) + CDbl(frm_Pedidos.ed_VlServicos.Text)
                    Vl_Total_Produtos = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Pedidos.ed_VlProdutos.Text) + CDbl(frm_Pedidos.ed_VlServicos.Text), True), 0, CDbl(frm_Pedidos.ed_VlProdutos.Text) + CDbl(frm_Pedidos.ed_VlServicos.Text))
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Pedidos.txt_FrPagto.Text))

                Case "frm_Pedidos_Itens"
                    ' Item-level callers use the products total unless it is empty or shows
                    ' exactly "0,00", in which case the form's overall total is used instead.
                    Vl_Total = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Pedidos_Itens.ed_TotalVl_Produtos.Text), True) OrElse frm_Pedidos_Itens.ed_TotalVl_Produtos.Text.Equals("0,00"), CDbl(frm_Pedidos_Itens.ed_VlTotal.Text), CDbl(frm_Pedidos_Itens.ed_TotalVl_Produtos.Text))
                    Dim Codigo_Pedido As Integer = Convert.ToInt32(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_PEDIDOS", "CD_PEDIDO = " & CLng(Val(frm_Pedidos_Itens.ed_Pedido.Text)), "", ""))
                    Vl_Total_Produtos = Vl_Total
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Pedidos.txt_FrPagto.Text))

                Case "frm_Pre_Venda_Itens"
                    Vl_Total = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Pre_Venda_Itens.ed_TotalVl_Produtos.Text), True) OrElse frm_Pre_Venda_Itens.ed_TotalVl_Produtos.Text.Equals("0,00"), CDbl(frm_Pre_Venda_Itens.ed_VlTotal.Text), CDbl(frm_Pre_Venda_Itens.ed_TotalVl_Produtos.Text))
                    Dim Codigo_Pedido As Integer = Convert.ToInt32(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_PDV_PRE_VENDA", "CD_PRE_VENDA = " & CLng(Val(frm_Pre_Venda_Itens.ed_Pedido.Text)), "", ""))
                    Vl_Total_Produtos = Vl_Total
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Pre_Venda.txt_FrPagto.Text))

                Case "frm_Pre_Venda_Simplificado"
                    Vl_Total = CDbl(frm_Pre_Venda_Simplificado.ed_VlProdutos.Text)
                    Vl_Total_Produtos = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Pre_Venda_Simplificado.ed_VlProdutos.Text), True), 0, CDbl(frm_Pre_Venda_Simplificado.ed_VlProdutos.Text))
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Pre_Venda_Simplificado.txt_FrPagto.Text))

                Case "frm_Orcamentos"
                    Vl_Total = CDbl(frm_Orcamentos.ed_VlProdutos.Text) + CDbl(frm_Orcamentos.ed_VlServicos.Text)
                    Vl_Total_Produtos = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Orcamentos.ed_VlProdutos.Text) + CDbl(frm_Orcamentos.ed_VlServicos.Text), True), 0, CDbl(frm_Orcamentos.ed_VlProdutos.Text) + CDbl(frm_Orcamentos.ed_VlServicos.Text))
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Orcamentos.txt_FrPagto.Text))

                Case "frm_Orcamentos_Itens"
                    Vl_Total = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Orcamentos_Itens.ed_TotalVl_Produtos.Text), True) OrElse frm_Orcamentos_Itens.ed_TotalVl_Produtos.Text.Equals("0,00"), CDbl(frm_Orcamentos_Itens.ed_VlTotal.Text), CDbl(frm_Orcamentos_Itens.ed_TotalVl_Produtos.Text))
                    Dim Codigo_Pedido As Integer = Convert.ToInt32(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & CLng(Val(frm_Orcamentos_Itens.ed_Orcamento.Text)), "", ""))
                    Vl_Total_Produtos = Vl_Total
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Orcamentos.txt_FrPagto.Text))

                Case "frm_Notas_Faturamento_Itens"
                    Vl_Total = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Notas_Faturamento_Itens.ed_TotalVl_Produtos.Text), True) OrElse frm_Notas_Faturamento_Itens.ed_TotalVl_Produtos.Text.Equals("0,00"), CDbl(frm_Notas_Faturamento_Itens.ed_VlTotal.Text), CDbl(frm_Notas_Faturamento_Itens.ed_TotalVl_Produtos.Text))
                    Dim Codigo_Pedido As Integer = Convert.ToInt32(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Val(frm_Notas_Faturamento_Itens.ed_Lancamento.Text)), "", ""))
                    Vl_Total_Produtos = Vl_Total
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Notas_Faturamento.txt_FrPagto.Text))

                Case "frm_Orcamentos_Balcao_Cabecalho"
                    Vl_Total = CDbl(frm_Orcamentos_Balcao.ed_VlProdutos.Text) + CDbl(frm_Orcamentos_Balcao.ed_VlServicos.Text)
                    Vl_Total_Produtos = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Orcamentos_Balcao.ed_VlProdutos.Text) + CDbl(frm_Orcamentos_Balcao.ed_VlServicos.Text), True), 0, CDbl(frm_Orcamentos_Balcao.ed_VlProdutos.Text) + CDbl(frm_Orcamentos_Balcao.ed_VlServicos.Text))
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Orcamentos_Balcao.txt_FrPagto.Text))

                Case "frm_Orcamentos_Balcao_Itens"
                    Vl_Total = CDbl(frm_Orcamentos_Balcao.ed_VlTotal.Text)
                    Vl_Total_Produtos = If(ObjectExtensions.IsNullOrEmpty(CDbl(frm_Orcamentos_Balcao.ed_VlTotal.Text), True), 0, CDbl(frm_Orcamentos_Balcao.ed_VlTotal.Text))
                    Forma_Pagto = New FormaDePagamento(Convert.ToInt32(frm_Orcamentos_Balcao.txt_FrPagto.Text))

            End Select

            ' An empty or blank box leaves Vetor as Nothing, so the loop is skipped, the total
            ' stays undiscounted and the combined percentage comes out as zero.
            If Not Trim(txt_PrDescontoCascata.Text) = "" Then Vetor = Split(txt_PrDescontoCascata.Text, "+")

            If Not Vetor Is Nothing Then
                For x As Integer = 0 To Vetor.Length - 1
                    ' Pieces that are not numeric are skipped, so "10+x+5" applies only 10 and 5.
                    If IsNumeric(Vetor(x)) Then
                        ' Each percentage is taken from the total left by the previous one, not
                        ' from the original total: 1000 with "10+5" gives 1000 - 100 = 900, then
                        ' 900 - 45 = 855.
                        Vl_Total = CDbl(Vl_Total) - (CDbl(Vl_Total) * (CDbl(Vetor(x)) / 100))
                    End If
                Next x
            End If


            ' The combined percentage is measured against the original total; in the example above
            ' (1000 - 855) / 1000 * 100 = 14.5, which is less than the plain sum of 15.
            Vl_Soma_Descontos = CStr(((Vl_Total_Produtos - CDbl(Vl_Total)) / Vl_Total_Produtos) * 100)

            ed_VlTotalNF.Text = CDbl(Vl_Total)
            ' The discount value is the original total minus the discounted one, 145 in the
            ' example, and is shown formatted by the next call.
            txt_VlDesconto.Text = Vl_Total_Produtos - CDbl(Vl_Total)

            Call Formata_Campos()

            Dim Vl_Maximo_Autorizado_Desconto As Decimal = Forma_Pagto.ValorMaximoDescontoPeloPercentual(Vl_Total_Produtos)
            Dim Vl_Desconto As Decimal = Math.Round(Vl_Total_Produtos - Math.Round(CDbl(Vl_Total), 2), 2)

            ' Limits are checked only when the payment method sets a maximum percentage or a
            ' maximum value; with both at zero, any discount below 100% passes this block.
            If (Forma_Pagto.Pr_Maximo_Desconto > 0 OrElse Forma_Pagto.Vl_Maximo_Desconto > 0) Then
                If Not Forma_Pagto.ValidarDesconto(Vl_Total_Produtos, CDbl(Vl_Total)) Then
                    ' With no percentage limit configured, the exceeded limit must be the value
                    ' cap, so the message reports that value; otherwise it reports the percentage
                    ' cap.
                    If Forma_Pagto.Pr_Maximo_Desconto = 0 Then
                        MsgBox("O Valor de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Valor Máximo de Desconto Configurado: R$ " & Format(CDbl(Forma_Pagto.Vl_Maximo_Desconto), "#,##0.00"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else
                        MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Format(CDbl(Forma_Pagto.Pr_Maximo_Desconto), "#,##0.00") & "%.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If

                    ' A refusal puts back the undiscounted total and stops, leaving the reset done
                    ' inside ObterAutorizacaoDesconto in place; after an approval, processing
                    ' continues to the 100% check.
                    If Not ObterAutorizacaoDesconto() Then
                        ed_VlTotalNF.Text = Format(Vl_Total_Produtos, "#,##0.00")
                        Exit Sub
                    End If
                End If
            End If


            ' A combined percentage of 100 or more always needs authorization, but the warning
            ' message appears only when the payment method has a percentage limit.
            If CDbl(Vl_Soma_Descontos) >= 100 Then
                If Forma_Pagto.Pr_Maximo_Desconto > 0 Then
                    MsgBox("O Percentual do Desconto não pode ser Maior que o Valor Total.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

                If Not ObterAutorizacaoDesconto() Then
                    ed_VlTotalNF.Text = Format(Vl_Total_Produtos, "#,##0.00")
                    Exit Sub
                End If
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the credit authorization form and returns the flag it leaves in
    ''' Variaveis.X_Autorizou_Credito. On refusal it clears the percentage chain, the discount and
    ''' the combined percentage and puts focus back in the percentage box.
    ''' </summary>
    Private Function ObterAutorizacaoDesconto() As Boolean
        Dim Gerou_Autorizacao As Boolean = False

        Try
            ' The authorization form reads frm_Chamou to know who called it, so this form's name
            ' plus "_Desconto" is placed there just before it is opened.
            Variaveis.frm_Chamou = Me.Name & "_Desconto"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            ' Read after the call returns, so it relies on the authorization form having set the
            ' flag by then.
            Gerou_Autorizacao = Variaveis.X_Autorizou_Credito

            If Not Gerou_Autorizacao Then
                Vl_Soma_Descontos = 0
                txt_VlDesconto.Text = 0
                txt_PrDescontoCascata.Text = ""
                txt_PrDescontoCascata.Focus()

                Call Formata_Campos()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        Return Gerou_Autorizacao
    End Function
    ''' <summary>
    ''' Copies the chain, the discount value and the combined percentage into the matching fields of
    ''' the calling form, then closes this form.
    ''' </summary>
    Private Sub cmd_Calcular_Click(sender As Object, e As EventArgs) Handles cmd_Calcular.Click

        ' Rejects a combined percentage of 100 or more even when authorization was granted during
        ' validation, and resets the discount so nothing is copied back.
        If CDbl(Vl_Soma_Descontos) >= 100 Then
            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Vl_Soma_Descontos = 0
            txt_VlDesconto.Text = 0
            txt_PrDescontoCascata.Focus()
            Call Formata_Campos()
            Exit Sub
        End If

        ' Each caller gets the typed chain in its cascade label, the value in its discount box and
        ' the percentage in its percentage box; the simplified pre-sale and counter-quote item
        ' cases write to their item-level fields.
        Select Case frm_Chamou_Desconto

            Case "frm_Pedidos"
                frm_Pedidos.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Pedidos.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Pedidos.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Pedidos_Itens"
                frm_Pedidos_Itens.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Pedidos_Itens.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Pedidos_Itens.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Pre_Venda_Itens"
                frm_Pre_Venda_Itens.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Pre_Venda_Itens.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Pre_Venda_Itens.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Pre_Venda_Simplificado"
                frm_Pre_Venda_Simplificado.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Pre_Venda_Simplificado.txt_VlDesconto_Item.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Pre_Venda_Simplificado.txt_PrDesconto_Item.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Orcamentos_Itens"
                frm_Orcamentos_Itens.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Orcamentos_Itens.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Orcamentos_Itens.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Orcamentos"
                frm_Orcamentos.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Orcamentos.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Orcamentos.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Notas_Faturamento_Itens"
                frm_Notas_Faturamento_Itens.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Notas_Faturamento_Itens.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Notas_Faturamento_Itens.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Orcamentos_Balcao_Cabecalho"
                frm_Orcamentos_Balcao.lbl_PrDesconto_Cascata.Text = txt_PrDescontoCascata.Text
                frm_Orcamentos_Balcao.txt_VlDesconto.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Orcamentos_Balcao.txt_PrDesconto.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

            Case "frm_Orcamentos_Balcao_Itens"
                frm_Orcamentos_Balcao.lbl_PrDesconto_Cascata_Item.Text = txt_PrDescontoCascata.Text
                frm_Orcamentos_Balcao.txt_VlDesconto_Item.Text = Format(CDbl(txt_VlDesconto.Text), "#,##0.00")
                frm_Orcamentos_Balcao.txt_PrDesconto_Item.Text = Format(CDbl(Vl_Soma_Descontos), "#,##0.00")

        End Select

        ' The form closes after the copy, and FormClosed then clears the shared form-name
        ' variables.
        Me.Close()

    End Sub
End Class
