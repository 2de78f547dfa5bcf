' Normalizes the numeric fields of the counter-order form and reports whether the order has any
' product value. Formata_Campos puts a default into every text box that does not hold a number,
' reformats quantity and unit-price fields to the configured number of decimals, and reformats
' money fields with the "Standard" format. It also derives the item's net total after its discount
' and the foreign-currency item total. Verifica_Itens reads the product-value field, which
' Formata_Campos keeps numeric, and returns True when it is zero or negative. Errors in either
' method go to Trata_Erros with the failing method's name.
Imports System.Data.Linq.SqlClient
Imports System.Data.SqlClient
Imports System.Math
Imports BD.Empresarial.F5.Rotinas
Imports nMivorio.Sistema
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Pedidos
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.EntitiesPedidos.Grade
Imports Mivorio.Empresarial.EntitiesPedidos
Imports Mivorio.Empresarial.BD.Rotinas
Imports Mivorio.Empresarial.BD.Atualizacoes
Imports dalroLor.Estoque
Imports System.Security
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.VendasDevolucao
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Entities.NotasFiscais.Servicos
Imports Mivorio.Empresarial.Negocios.Localizacao
Imports Mivorio.Empresarial.Negocios.Repositorio
Imports Mivorio.Empresarial.Bibliotecas.Utilidades
Imports Mivorio.Empresarial.Design
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports Mivorio.Empresarial.Entities.Compras.Validacoes.CSTImpostoSeletivo
Imports Mivorio.Empresarial.Bibliotecas.ImpostoSeletivo
Imports Mivorio.Empresarial.Bibliotecas.IbsCbs
Imports dalroLor.Pedidos.IbsCbs
Imports Mivorio.Empresarial.Design.ViewModels.Fiscal

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in fixed phases: default non-numeric fields, apply decimal places, adjust area
    ''' dimensions, apply Standard formats, then derive the item totals. The later CDbl/CDec
    ''' conversions rely on the first phase, because a blank or non-numeric box would throw there.
    ''' If anything throws, the remaining steps are skipped and the status bar keeps its
    ''' "Aguarde..." text.
    ''' </summary>
    Private Sub Formata_Campos()
        ' Rotina de Formatação dos Campos.
        Try
            ' Formata Campos baseados na utilização dos Parametros.

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the message loop run so the status bar text appears before the formatting work
            ' starts.
            Application.DoEvents()

            ' Each of these checks replaces a non-numeric value, such as an empty box, with 0. The
            ' integer is converted implicitly to the text "0".
            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then
                ed_VlTotal_Moeda.Text = 0
            End If

            If Not IsNumeric(txt_VlFrete.Text) Then
                txt_VlFrete.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If


            If Not IsNumeric(txtValorFreteFOB.Text) Then
                txtValorFreteFOB.Text = 0
            End If

            If Not IsNumeric(ed_NrItens.Text) Then
                ed_NrItens.Text = 0
            End If

            If Not IsNumeric(ed_VlProdutos.Text) Then
                ed_VlProdutos.Text = 0
            End If

            If Not IsNumeric(ed_VlTotalNF.Text) Then
                ed_VlTotalNF.Text = 0
            End If

            If Not IsNumeric(ed_VlFcpSt.Text) Then
                ed_VlFcpSt.Text = 0
            End If

            If Not IsNumeric(ed_VlBase_ICMS_Subst.Text) Then
                ed_VlBase_ICMS_Subst.Text = 0
            End If

            If Not IsNumeric(ed_VlICMS_Subst.Text) Then
                ed_VlICMS_Subst.Text = 0
            End If

            If Not IsNumeric(txt_NrVolumes.Text) Then
                txt_NrVolumes.Text = 0
            End If

            If Not IsNumeric(txt_VlOutras.Text) Then
                txt_VlOutras.Text = 0
            End If

            If Not IsNumeric(txt_VlDesconto.Text) Then
                txt_VlDesconto.Text = 0
            End If

            ' Quantity defaults to 1 rather than 0, so the totals derived from it further down are
            ' not zeroed by an empty quantity box.
            If Not IsNumeric(txt_NrQuantidade.Text) Then
                txt_NrQuantidade.Text = 1
            End If

            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = 0
            End If

            If Not IsNumeric(ed_VlIPI.Text) Then
                ed_VlIPI.Text = 0
            End If

            If Not IsNumeric(ed_VlServicos.Text) Then
                ed_VlServicos.Text = 0
            End If


            If Not IsNumeric(txt_PrReducao.Text) Then
                txt_PrReducao.Text = 0
            End If

            If Not IsNumeric(txt_PrDesconto.Text) Then
                txt_PrDesconto.Text = 0
            End If


            ' The exchange rate defaults to the literal text "1,0000", not 0. It is reformatted to
            ' four decimals further down in this method.
            If Not IsNumeric(txt_VlCotacao.Text) Then
                txt_VlCotacao.Text = "1,0000"
            End If


            If Not IsNumeric(txt_ValorUnitarioSt.Text) Then
                txt_ValorUnitarioSt.Text = 0
            End If

            If Not IsNumeric(txt_NrPeso_Bruto.Text) Then
                txt_NrPeso_Bruto.Text = 0
            End If

            If Not IsNumeric(txt_NrPeso_Liquido.Text) Then
                txt_NrPeso_Liquido.Text = 0
            End If

            If Not IsNumeric(txt_PrDescontoItem.Text) Then
                txt_PrDescontoItem.Text = 0
            End If

            If Not IsNumeric(txt_VlDescontoItem.Text) Then
                txt_VlDescontoItem.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal_Liquido_Item.Text) Then
                ed_VlTotal_Liquido_Item.Text = 0
            End If

            If Not IsNumeric(ed_Vl_Desconto_Produtos.Text) Then
                ed_Vl_Desconto_Produtos.Text = 0
            End If

            If Not IsNumeric(ed_Vl_Desconto_Servico.Text) Then
                ed_Vl_Desconto_Servico.Text = 0
            End If

            If Not IsNumeric(ed_ValorBaseImpostoSeletivo.Text) Then
                ed_ValorBaseImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then
                ed_ValorImpostoSeletivo.Text = 0
            End If

            If Not IsNumeric(ed_ValorBaseIbsCbs.Text) Then
                ed_ValorBaseIbsCbs.Text = 0
            End If

            If Not IsNumeric(ed_ValorIbsMunicipal.Text) Then
                ed_ValorIbsMunicipal.Text = 0
            End If

            If Not IsNumeric(ed_ValorIbsEstadual.Text) Then
                ed_ValorIbsEstadual.Text = 0
            End If

            If Not IsNumeric(ed_ValorCbs.Text) Then
                ed_ValorCbs.Text = 0
            End If

            Application.DoEvents()

            ' Same defaulting, applied to a form-level value rather than a text box.
            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then
                Pr_Maximo_Desconto_Usuario = 0
            End If

            ' Numero_Casas_Decimais_Quantidade selects both the decimal places and a grouped
            ' pattern. For example, Case 3 turns 1234.5 into 1,234.500, using the culture's
            ' separators. Any value outside 0 to 7 leaves the quantity text as it is.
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

            ' Whole-unit items override the decimals chosen above, and Format rounds, so 2.6
            ' becomes "3". When the quantity box has focus, Shift+End is sent to select from the
            ' caret to the end of the text.
            If X_Unidade_Inteira = True Then
                Me.txt_NrQuantidade.Text = Format(CDbl(Me.txt_NrQuantidade.Text), "#0")
                If Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    SendKeys.Send("+{END}")
                End If
            End If

            ' A single setting drives five values: the ST unit value, the suggested unit value,
            ' the ICMS ST difference, the unit price and the currency unit price. The fields are
            ' formatted as strings and assigned back. Case 2 uses FormatNumber with 2 digits,
            ' while the other cases use explicit patterns like those for quantity.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#0")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#0")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#0")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#0")

                Case 1
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,#0.0")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#,#0.0")
                    Me.valorDiferencaIcmsSt = Format(Me.valorDiferencaIcmsSt, "#,#0.0")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#0.0")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,#0.0")

                Case 2
                    Me.txt_ValorUnitarioSt.Text = FormatNumber(CDbl(Me.txt_ValorUnitarioSt.Text), 2)
                    Me.valorUnitarioSugerido = FormatNumber(CDbl(Me.valorUnitarioSugerido), 2)
                    Me.valorDiferencaIcmsSt = FormatNumber(CDbl(Me.valorDiferencaIcmsSt), 2)
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,##0.00")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,##0.00")

                Case 3
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,###0.000")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#,###0.000")
                    Me.valorDiferencaIcmsSt = Format(Me.valorDiferencaIcmsSt, "#,###0.000")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,###0.000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,###0.000")

                Case 4
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,####0.0000")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#,####0.0000")
                    Me.valorDiferencaIcmsSt = Format(Me.valorDiferencaIcmsSt, "#,####0.0000")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,####0.0000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,####0.0000")

                Case 5
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,#####0.00000")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#,#####0.00000")
                    Me.valorDiferencaIcmsSt = Format(Me.valorDiferencaIcmsSt, "#,#####0.00000")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#####0.00000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,#####0.00000")

                Case 6
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,######0.000000")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#,######0.000000")
                    Me.valorDiferencaIcmsSt = Format(Me.valorDiferencaIcmsSt, "#,######0.000000")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,######0.000000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,######0.000000")

                Case 7
                    Me.txt_ValorUnitarioSt.Text = Format(CDbl(Me.txt_ValorUnitarioSt.Text), "#,#######0.0000000")
                    Me.valorUnitarioSugerido = Format(Me.valorUnitarioSugerido, "#,#######0.0000000")
                    Me.valorDiferencaIcmsSt = Format(Me.valorDiferencaIcmsSt, "#,#######0.0000000")
                    Me.txt_VlUnitario.Text = Format(CDbl(Me.txt_VlUnitario.Text), "#,#######0.0000000")
                    Me.txt_VlUnitario_Moeda.Text = Format(CDbl(Me.txt_VlUnitario_Moeda.Text), "#,#######0.0000000")

            End Select

            ' This step applies only to items measured by area, with a positive unit price and
            ' when xCalcularQuantidadeMetragem is False. Height and width are raised to their
            ' minimums when those are set, and the area is then recomputed. For example, a height
            ' of 0.5 with a minimum of 0.8 and a width of 2 gives 0.8 × 2 = 1.6.
            If Me.nrMetroQuadrado > 0 AndAlso Convert.ToDecimal(Me.txt_VlUnitario.Text) > 0 AndAlso xCalcularQuantidadeMetragem = False Then
                If Me.nrAlturaMinima > 0 AndAlso Me.nrAltura < Me.nrAlturaMinima Then
                    nrAltura = nrAlturaMinima
                End If
                If Me.nrLarguraMinima > 0 AndAlso Me.nrLargura < Me.nrLarguraMinima Then
                    nrLargura = nrLarguraMinima
                End If
                nrMetroQuadrado = Me.nrAltura * Me.nrLargura
                valorCalculoMetros = Me.nrMetroQuadrado * CDbl(Me.txt_NrQuantidade.Text)
                ' The unit-price guard in the condition above keeps the divisor in this expression
                ' greater than zero.
                valorCalculoMetros = Me.txt_NrQuantidade.Text * Me.MetroQuadradoCalculado * Me.txt_VlUnitario.Text / Me.txt_VlUnitario.Text
            End If
            'Fim da Formatação!
            Me.txt_VlCotacao.Text = Format(CDbl(Me.txt_VlCotacao.Text), "#,####0.0000")

            'Formata os Campos
            Me.txt_VlDesconto.Text = Format(Me.txt_VlDesconto.Text, "Standard")
            ' "Standard" applies grouping and two decimals. For example, 1234.5 is shown as
            ' 1,234.50, with the culture's separators.
            Me.ed_VlProdutos.Text = Format(Me.ed_VlProdutos.Text, "Standard")
            Me.ed_VlBase_ICMS_Subst.Text = Format(Me.ed_VlBase_ICMS_Subst.Text, "Standard")
            Me.ed_VlICMS_Subst.Text = Format(Me.ed_VlICMS_Subst.Text, "Standard")
            Me.txt_VlFrete.Text = Format(Me.txt_VlFrete.Text, "Standard")
            Me.txtValorFreteFOB.Text = Format(Me.txtValorFreteFOB.Text, "Standard")
            Me.txt_NrVolumes.Text = Format(Me.txt_NrVolumes.Text, "Standard")
            Me.txt_VlOutras.Text = Format(Me.txt_VlOutras.Text, "Standard")
            Me.txt_PrDesconto.Text = Format(Me.txt_PrDesconto.Text, "Standard")
            ' The reduction percentage keeps three decimals instead of the two given by Standard.
            Me.txt_PrReducao.Text = Format(CDbl(Me.txt_PrReducao.Text), "#,###0.000")
            Me.ed_VlTotalNF.Text = Format(Me.ed_VlTotalNF.Text, "Standard")
            Me.ed_VlIPI.Text = Format(Me.ed_VlIPI.Text, "Standard")
            Me.ed_VlServicos.Text = Format(Me.ed_VlServicos.Text, "Standard")
            Me.ed_VlTotal_Liquido_Item.Text = Format(Me.ed_VlTotal_Liquido_Item.Text, "Standard")
            Me.txt_PrDescontoItem.Text = Format(Me.txt_PrDescontoItem.Text, "Standard")
            Me.txt_VlDescontoItem.Text = Format(Me.txt_VlDescontoItem.Text, "Standard")
            Me.ed_Vl_Desconto_Produtos.Text = Format(Me.ed_Vl_Desconto_Produtos.Text, "Standard")
            Me.ed_Vl_Desconto_Servico.Text = Format(Me.ed_Vl_Desconto_Servico.Text, "Standard")
            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")
            Me.ed_ValorBaseImpostoSeletivo.Text = Format(Me.ed_ValorBaseImpostoSeletivo.Text, "Standard")
            Me.ed_ValorImpostoSeletivo.Text = Format(Me.ed_ValorImpostoSeletivo.Text, "Standard")
            Me.ed_ValorBaseIbsCbs.Text = Format(Me.ed_ValorBaseIbsCbs.Text, "Standard")
            Me.ed_ValorIbsMunicipal.Text = Format(Me.ed_ValorIbsMunicipal.Text, "Standard")
            Me.ed_ValorIbsEstadual.Text = Format(Me.ed_ValorIbsEstadual.Text, "Standard")
            Me.ed_ValorCbs.Text = Format(Me.ed_ValorCbs.Text, "Standard")

            ' With an item discount percentage of 0, the computed discount value is total × 0 /
            ' 100 = 0. The next check then falls through to its Else branch, and the net item
            ' total becomes the gross total.
            If CDec(Me.txt_PrDescontoItem.Text) = 0 Then
                Me.ed_VlTotal_Liquido_Item.Text = 0
                Me.txt_VlDescontoItem.Text = CDbl(Me.ed_VlTotal.Text) * (CDbl(Me.txt_PrDescontoItem.Text) / 100)
            End If

            ' A positive discount smaller than the total is subtracted. For example, a total of
            ' 100 with a discount of 30 gives 70.00. A discount equal to or larger than the total,
            ' such as 120 against 100, makes the net item total 0 instead of a negative value.
            If CDbl(Me.txt_VlDescontoItem.Text) > 0 Then
                If CDbl(Me.ed_VlTotal.Text) > CDbl(Me.txt_VlDescontoItem.Text) Then
                    Me.ed_VlTotal_Liquido_Item.Text = Format(CDbl(Me.ed_VlTotal.Text) - CDbl(Me.txt_VlDescontoItem.Text), "Standard")
                Else
                    Me.ed_VlTotal_Liquido_Item.Text = 0
                End If

            Else
                ' When there is no discount value, the net item total copies the gross total text,
                ' which was already formatted above.
                Me.ed_VlTotal_Liquido_Item.Text = Me.ed_VlTotal.Text
            End If

            Me.ed_VlTotal.Text = Format(Me.ed_VlTotal.Text, "Standard")

            ' Gross and net weights keep three decimals.
            Me.txt_NrPeso_Bruto.Text = Format(CDbl(Me.txt_NrPeso_Bruto.Text), "#,###0.000")
            Me.txt_NrPeso_Liquido.Text = Format(CDbl(Me.txt_NrPeso_Liquido.Text), "#,###0.000")

            Me.ed_VlTotalNF.Text = Format(Me.ed_VlTotalNF.Text, "Standard")

            ' The foreign-currency total is quantity × currency unit price. For example, 2 × 12.50
            ' gives 25, which the next line shows as 25.00. Both operands were already normalized
            ' and formatted above.
            Me.ed_VlTotal_Moeda.Text =
                CDbl(Me.txt_NrQuantidade.Text) * CDbl(Me.txt_VlUnitario_Moeda.Text)

            Me.ed_VlTotal_Moeda.Text = Format(Me.ed_VlTotal_Moeda.Text, "Standard")
            Me.ed_VlFcpSt.Text = Format(Me.ed_VlFcpSt.Text, "Standard")
            ' This status text is reached only when every step above has succeeded.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            ' The error text combines the exception message with the name of the current method,
            ' and it is reported against this form's name.
            Trata_Erros(Ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True when the product value is zero or negative, for example 0,00 or an empty order.
    ''' The text is compared to 0 through VB's implicit conversion. If the text is not numeric, the
    ''' comparison throws, the handler reports the error, and the function returns its default,
    ''' False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If Me.ed_VlProdutos.Text <= 0 Then
                Verifica_Itens = True : Exit Function
            End If
            Verifica_Itens = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

End Class
