' Cleans up and formats the numeric fields of the order-item form so that every later calculation
' and display step sees valid numbers. Formata_Campos first resets unreadable values to zero, and
' a blank quantity to one. It then formats the quantity and the unit prices using the decimal
' counts held in Numero_Casas_Decimais_Quantidade and Numero_Casas_Decimais_Vl_Unitario, and
' formats totals, taxes and weights with the Standard format. Last, it recomputes the currency
' total, the billable area and the net item total, and it shows or hides the automatic-discount
' labels. The reset step must run before the formatting and arithmetic steps, because those
' convert the text with CDbl. The method reads form state such as X_Unidade_Inteira,
' xCalcularQuantidadeMetragem and X_Calcula_Desconto, and any exception goes to Trata_Erros.
Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports System.Reflection
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

#Region "Subrotinas"
    ''' <summary>
    ''' Rewrites many text boxes and labels in place and also reassigns the members
    ''' valorUnitarioSugerido and valorDiferencaIcmsSt. It returns nothing; callers see its effect
    ''' only through those controls and members.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            ' The status text is updated before the work starts, and DoEvents lets the form
            ' repaint so the message is visible. DoEvents also lets other queued window events run
            ' while this method is still in progress.
            Me.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Each reset writes the integer 0 into a Text property, which relies on implicit
            ' conversion to the string "0". Without these resets, the CDbl and arithmetic further
            ' down would throw on empty or non-numeric text and jump straight to the Catch block.
            If Not IsNumeric(Me.lbl_NrAltura.Text) Then
                Me.lbl_NrAltura.Text = 0
            End If

            If Not IsNumeric(Me.lbl_NrLargura.Text) Then
                Me.lbl_NrLargura.Text = 0
            End If

            If Not IsNumeric(Me.lbl_NrMetro_Quadrado.Text) Then
                Me.lbl_NrMetro_Quadrado.Text = 0
            End If

            If Not IsNumeric(Me.lbl_NrMetro_Quadrado_Calculado.Text) Then
                Me.lbl_NrMetro_Quadrado_Calculado.Text = 0
            End If

            ' The minimum height, minimum width, minimum area and maximum user discount are
            ' members of the form, not controls. They get the same reset so that the CDbl
            ' comparisons in the area block below can always read them.
            If Not IsNumeric(Me.Nr_Altura_Minima_Produto) Then
                Me.Nr_Altura_Minima_Produto = 0
            End If

            If Not IsNumeric(Me.Nr_Largura_Minima_Produto) Then
                Me.Nr_Largura_Minima_Produto = 0
            End If

            If Not IsNumeric(Me.Nr_Metro_Quadrado_Minimo_Produto) Then
                Me.Nr_Metro_Quadrado_Minimo_Produto = 0
            End If

            If Not IsNumeric(Me.Pr_Maximo_Desconto_Usuario) Then
                Me.Pr_Maximo_Desconto_Usuario = 0
            End If

            If Not IsNumeric(Me.txt_VlUnitario_Moeda.Text) Then
                Me.txt_VlUnitario_Moeda.Text = 0
            End If

            If Not IsNumeric(Me.ed_VlTotal_Moeda.Text) Then
                Me.ed_VlTotal_Moeda.Text = 0
            End If

            If Not IsNumeric(Me.txt_VlUnitario.Text) Then
                Me.txt_VlUnitario.Text = 0
            End If

            If Not IsNumeric(Me.txt_ValorUnitarioSt.Text) Then
                Me.txt_ValorUnitarioSt.Text = 0
            End If

            If Not IsNumeric(Me.ed_VlTotal.Text) Then
                Me.ed_VlTotal.Text = 0
            End If

            ' Only an exactly empty quantity is replaced, and it becomes 1 rather than 0. With a
            ' blank quantity, the currency total computed further down therefore equals the price
            ' of one unit.
            If Me.txt_NrQuantidade.Text = "" Then
                Me.txt_NrQuantidade.Text = 1
            End If

            If Not IsNumeric(Me.txt_Peso_Bruto.Text) Then
                Me.txt_Peso_Bruto.Text = 0
            End If

            If Not IsNumeric(Me.txt_Peso_Liquido.Text) Then
                Me.txt_Peso_Liquido.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrComissao.Text) Then
                Me.txt_PrComissao.Text = 0
            End If

            If Not IsNumeric(Me.txt_VlDesconto.Text) Then
                Me.txt_VlDesconto.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrDesconto.Text) Then
                Me.txt_PrDesconto.Text = 0
            End If

            If Not IsNumeric(Me.txt_Aliquota_ICMS.Text) Then
                Me.txt_Aliquota_ICMS.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrReducao.Text) Then
                Me.txt_PrReducao.Text = 0
            End If

            If Not IsNumeric(Me.txt_PrReducaoST.Text) Then
                Me.txt_PrReducaoST.Text = 0
            End If

            If Not IsNumeric(Me.txt_AliquotaIPI.Text) Then
                Me.txt_AliquotaIPI.Text = 0
            End If

            If Not IsNumeric(Me.ed_PrMargem_ST.Text) Then
                Me.ed_PrMargem_ST.Text = 0
            End If

            If Not IsNumeric(Me.ed_AliquotaICMS_ST.Text) Then
                Me.ed_AliquotaICMS_ST.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalQuantidade.Text) Then
                Me.ed_TotalQuantidade.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_Produtos.Text) Then
                Me.ed_TotalVl_Produtos.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_ICMS.Text) Then
                Me.ed_TotalVl_ICMS.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_ICMSSubst.Text) Then
                Me.ed_TotalVl_ICMSSubst.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_IPI.Text) Then
                Me.ed_TotalVl_IPI.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVlBase_ICMS.Text) Then
                Me.ed_TotalVlBase_ICMS.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVlBase_ICMSSubst.Text) Then
                Me.ed_TotalVlBase_ICMSSubst.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_Cofins.Text) Then
                Me.ed_TotalVl_Cofins.Text = 0
            End If

            If Not IsNumeric(Me.ed_TotalVl_PIS.Text) Then
                Me.ed_TotalVl_PIS.Text = 0
            End If

            If Not IsNumeric(Me.ed_VlTotal_Desconto.Text) Then
                Me.ed_VlTotal_Desconto.Text = 0
            End If

            If Not IsNumeric(Me.ed_VlTotal_Liquido_Item.Text) Then
                Me.ed_VlTotal_Liquido_Item.Text = 0
            End If

            If Not IsNumeric(Me.ed_VlTotal_Liquido.Text) Then
                Me.ed_VlTotal_Liquido.Text = 0
            End If

            If Not IsNumeric(Me.lbl_VlDesconto_Automatico.Text) Then
                Me.lbl_VlDesconto_Automatico.Text = 0
            End If

            If Not IsNumeric(Me.lbl_PrDesconto_Automatico.Text) Then
                Me.lbl_PrDesconto_Automatico.Text = 0
            End If

            If Not IsNumeric(Me.lbl_ValorUnitario.Text) Then
                Me.lbl_ValorUnitario.Text = 0
            End If

            If Not IsNumeric(Me.lbl_ValorTotalUnitario_STroca.Text) Then
                Me.lbl_ValorTotalUnitario_STroca.Text = 0
            End If

            If Not IsNumeric(Me.ed_ValorBaseImpostoSeletivo.Text) Then
                Me.ed_ValorBaseImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(Me.ed_ValorImpostoSeletivo.Text) Then
                Me.ed_ValorImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(Me.ed_ValorBaseIbsCbs.Text) Then
                Me.ed_ValorBaseIbsCbs.Text = 0
            End If

            If Not IsNumeric(Me.ed_ValorIbsMunicipal.Text) Then
                Me.ed_ValorIbsMunicipal.Text = 0
            End If

            If Not IsNumeric(Me.ed_ValorIbsEstadual.Text) Then
                Me.ed_ValorIbsEstadual.Text = 0
            End If

            If Not IsNumeric(Me.ed_ValorCbs.Text) Then
                Me.ed_ValorCbs.Text = 0
            End If

            ' Resets the discount percentage to 0 when its text converts to NaN, so the percentage
            ' never reaches the formatting below as NaN.
            If Double.IsNaN(Me.txt_PrDesconto.Text) Then
                Me.txt_PrDesconto.Text = 0
            End If

            ' The number of quantity decimals picks one of eight patterns, where the comma turns
            ' on group separators. For example, with two decimals, 1234.5 becomes 1,234.50, and
            ' the separators follow the current culture. A decimal count outside 0 to 7 leaves the
            ' quantity text as it is.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#0")
                Case 1
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' For whole-unit products, the decimal formatting above is overridden by rounding the
            ' quantity to an integer. For example, 2.6 is shown as 3.
            If X_Unidade_Inteira Then

                Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#0")

                ' Only when no file import is pending and the quantity box has focus, Shift+End is
                ' sent to the keyboard queue. This selects the text from the caret to the end, so
                ' the user can type over the rounded quantity.
                If ValidaExisteItensAImportarArquivo() = False Then
                    If Me.ActiveControl.Name = Me.txt_NrQuantidade.Name Then
                        SendKeys.Send("+{END}")
                    End If
                End If

            End If

            ' The unit-price decimal count formats the ST unit value, the unit price, the
            ' foreign-currency unit price and the unit-price label with the same pattern. It also
            ' formats the suggested unit value and the ICMS-ST difference, so they display with
            ' matching precision. A count outside 0 to 7 leaves all of them unchanged.
            Select Case Numero_Casas_Decimais_Vl_Unitario

                Case 0

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#0")

                    ' Format returns a string, and that string is assigned back to these two
                    ' members.
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#0")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#0")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#0")

                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#0")

                Case 1

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,#0.0")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#0.0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#0.0")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#0.0")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,#0.0")
                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,#0.0")

                Case 2

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,##0.00")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,##0.00")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,##0.00")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,##0.00")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,##0.00")

                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,##0.00")

                Case 3

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,###0.000")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,###0.000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,###0.000")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,###0.000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,###0.000")
                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,###0.000")

                Case 4

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,####0.0000")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,####0.0000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,####0.0000")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,####0.0000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,####0.0000")

                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,####0.0000")

                Case 5

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,#####0.00000")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#####0.00000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#####0.00000")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#####0.00000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,#####0.00000")
                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,#####0.00000")

                Case 6

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,######0.000000")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,######0.000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,######0.000000")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,######0.000000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,######0.000000")
                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,######0.000000")

                Case 7

                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,#######0.0000000")

                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#######0.0000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#######0.0000000")

                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#######0.0000000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,#######0.0000000")

                    Me.lbl_ValorUnitario.Text = Format(CDbl(Me.lbl_ValorUnitario.Text), "#,#######0.0000000")

            End Select

            ' Totals, tax values, weights, commission and discount use the named Standard format.
            ' That format has group separators and two decimals, whatever the decimal settings
            ' above are.
            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")

            Me.ed_VlTotal_Liquido_Item.Text = Format(Me.ed_VlTotal_Liquido_Item.Text, "Standard")
            Me.ed_VlTotal_Liquido.Text = Format(Me.ed_VlTotal_Liquido.Text, "Standard")

            Me.ed_PrMargem_ST.Text = Format(Me.ed_PrMargem_ST.Text, "Standard")
            Me.ed_AliquotaICMS_ST.Text = Format(Me.ed_AliquotaICMS_ST.Text, "Standard")

            Me.txt_Peso_Liquido.Text = Format(Me.txt_Peso_Liquido.Text, "Standard")
            Me.txt_Peso_Bruto.Text = Format(Me.txt_Peso_Bruto.Text, "Standard")
            Me.ed_TotalQuantidade.Text = Format(Me.ed_TotalQuantidade.Text, "Standard")
            Me.ed_TotalVl_Produtos.Text = Format(Me.ed_TotalVl_Produtos.Text, "Standard")
            Me.txt_PrComissao.Text = Format(Me.txt_PrComissao.Text, "Standard")
            Me.ed_TotalVl_ICMS.Text = Format(Me.ed_TotalVl_ICMS.Text, "Standard")
            Me.ed_TotalVl_ICMSSubst.Text = Format(Me.ed_TotalVl_ICMSSubst.Text, "Standard")
            Me.ed_TotalVl_IPI.Text = Format(Me.ed_TotalVl_IPI.Text, "Standard")
            Me.ed_TotalVlBase_ICMS.Text = Format(Me.ed_TotalVlBase_ICMS.Text, "Standard")
            Me.ed_TotalVlBase_ICMSSubst.Text = Format(Me.ed_TotalVlBase_ICMSSubst.Text, "Standard")
            Me.txt_VlDesconto.Text = Format(Me.txt_VlDesconto.Text, "Standard")
            Me.txt_PrDesconto.Text = Format(Me.txt_PrDesconto.Text, "Standard")
            Me.txt_Aliquota_ICMS.Text = Format(Me.txt_Aliquota_ICMS.Text, "Standard")
            Me.txt_AliquotaIPI.Text = Format(Me.txt_AliquotaIPI.Text, "Standard")
            Me.ed_TotalVl_PIS.Text = Format(Me.ed_TotalVl_PIS.Text, "Standard")
            Me.ed_TotalVl_Cofins.Text = Format(Me.ed_TotalVl_Cofins.Text, "Standard")
            Me.ed_VlTotal_Desconto.Text = Format(Me.ed_VlTotal_Desconto.Text, "Standard")

            Me.lbl_PrDesconto_Automatico.Text = Format(Me.lbl_PrDesconto_Automatico.Text, "Standard")
            Me.lbl_VlDesconto_Automatico.Text = Format(Me.lbl_VlDesconto_Automatico.Text, "Standard")

            ' Both reduction percentages always keep four decimals, no matter what the unit-price
            ' or quantity setting is.
            Me.txt_PrReducao.Text = Format(CDbl(Me.txt_PrReducao.Text), "#,####0.0000")
            Me.txt_PrReducaoST.Text = Format(CDbl(Me.txt_PrReducaoST.Text), "#,####0.0000")

            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")
            Me.lbl_ValorTotalUnitario_STroca.Text = Format(Me.lbl_ValorTotalUnitario_STroca.Text, "Standard")

            ' The currency total is rebuilt from the current quantity and currency unit price, so
            ' it reflects the rounding done above. For example, 3 times 12.50 gives 37.5, which
            ' the next line shows as 37.50.
            Me.ed_VlTotal_Moeda.Text = CDbl(Me.txt_NrQuantidade.Text) * CDbl(Me.txt_VlUnitario_Moeda.Text)
            Me.ed_VlTotal_Moeda.Text = Format(Me.ed_VlTotal_Moeda.Text, "Standard")

            Me.ed_ValorBaseImpostoSeletivo.Text = Format(Me.ed_ValorBaseImpostoSeletivo.Text, "Standard")
            Me.ed_ValorImpostoSeletivo.Text = Format(Me.ed_ValorImpostoSeletivo.Text, "Standard")
            Me.ed_ValorBaseIbsCbs.Text = Format(Me.ed_ValorBaseIbsCbs.Text, "Standard")
            Me.ed_ValorIbsMunicipal.Text = Format(Me.ed_ValorIbsMunicipal.Text, "Standard")
            Me.ed_ValorIbsEstadual.Text = Format(Me.ed_ValorIbsEstadual.Text, "Standard")
            Me.ed_ValorCbs.Text = Format(Me.ed_ValorCbs.Text, "Standard")

            ' The area is recalculated only when an area is already present and quantity is not
            ' being derived from the measurements. Otherwise, the stored computed area keeps its
            ' existing value.
            If CDbl(Me.lbl_NrMetro_Quadrado.Text) > 0 AndAlso Not xCalcularQuantidadeMetragem Then

                ' The three values start from the label text through implicit conversion to
                ' Decimal. nmQuadrado is overwritten below by the product of height and width.
                Dim nmAltura, nmLargura, nmQuadrado As Decimal

                nmAltura = Me.lbl_NrAltura.Text
                nmLargura = Me.lbl_NrLargura.Text
                nmQuadrado = Me.lbl_NrMetro_Quadrado.Text

                ' A minimum dimension applies only when it is positive, and it replaces the
                ' measured value only when the measured value is smaller. For example, a height of
                ' 0.5 with a minimum of 0.8 and a width of 2 gives an area of 0.8 times 2, which
                ' is 1.6.
                If CDbl(Me.Nr_Altura_Minima_Produto) > 0 Then
                    If CDbl(Me.lbl_NrAltura.Text) < CDbl(Me.Nr_Altura_Minima_Produto) Then
                        nmAltura = Me.Nr_Altura_Minima_Produto
                    End If
                End If

                If CDbl(Me.Nr_Largura_Minima_Produto) > 0 Then
                    If CDbl(Me.lbl_NrLargura.Text) < CDbl(Me.Nr_Largura_Minima_Produto) Then
                        nmLargura = Me.Nr_Largura_Minima_Produto
                    End If
                End If

                nmQuadrado = nmAltura * nmLargura

                ' The adjusted area is multiplied by the quantity text through implicit
                ' conversion. With the example above and a quantity of 3, the result is 4.8.
                Me.lbl_NrMetro_Quadrado_Calculado.Text = nmQuadrado * Me.txt_NrQuantidade.Text

                ' The unit price cancels out, so for a nonzero price this equals quantity times
                ' the adjusted area. For example, a quantity of 3 and 2 square units gives 6. It
                ' replaces the value written on the line above only when the price is nonzero.
                If CDbl(Me.txt_VlUnitario.Text) <> 0 Then
                    Me.lbl_NrMetro_Quadrado_Calculado.Text = (CDbl(Me.txt_NrQuantidade.Text) * nmQuadrado * CDbl(Me.txt_VlUnitario.Text)) / CDbl(Me.txt_VlUnitario.Text)
                End If

            End If

            ' The net item total subtracts the discount only when the discount is positive and
            ' smaller than the gross total. For example, a total of 100 with a discount of 30
            ' gives 70.00, while a discount of 120 gives 0.
            If CDbl(Me.txt_VlDesconto.Text) > 0 Then
                If CDbl(Me.ed_VlTotal.Text) > CDbl(Me.txt_VlDesconto.Text) Then
                    Me.ed_VlTotal_Liquido_Item.Text = Format(CDbl(Me.ed_VlTotal.Text) - CDbl(Me.txt_VlDesconto.Text), "Standard")
                Else
                    Me.ed_VlTotal_Liquido_Item.Text = 0
                End If
            Else
                ' With no positive discount, the net total is a copy of the gross total text,
                ' which is already in Standard format.
                Me.ed_VlTotal_Liquido_Item.Text = Me.ed_VlTotal.Text
            End If

            ' The automatic discount labels are visible only while X_Calcula_Desconto is set, and
            ' they are hidden in every other case.
            If X_Calcula_Desconto Then
                Me.lbl_PrDesconto_Automatico.Visible = True
                Me.lbl_VlDesconto_Automatico.Visible = True
            Else
                Me.lbl_PrDesconto_Automatico.Visible = False
                Me.lbl_VlDesconto_Automatico.Visible = False
            End If

            ' This line is reached only when no step threw. After an error, the status bar still
            ' shows the "Aguarde" message.
            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The exception message is combined with this method's name, obtained through
            ' reflection, and passed to Trata_Erros together with the form name. The exception is
            ' not rethrown, so callers go on as if the method had finished.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

End Class
