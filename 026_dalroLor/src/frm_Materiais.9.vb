' Replaces any non-numeric entry in the materials form's numeric text boxes with a default, then
' rewrites each box in a display mask. Formata_Campos does both passes in that order: first the
' defaults, then the masks. The minimum sale price, the sale prices and the guideline value take
' their decimal count from Numero_Casas_Decimais_VlVenda_Minimo, Numero_Casas_Decimais_VlVenda and
' Numero_Casas_Decimais_Valor_Pauta, so those fields must hold their final values before the call.
' Every other box uses a fixed mask. Progress is shown in frm_Principal.st_Status, and any
' exception is reported to Trata_Erros.
Imports System.Reflection

Imports ADODB

Imports Mivorio.IntegracaoBigData
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoTalroLix.Lojafran
Partial Public Class frm_Materiais
    Inherits Form
#Region "Procedimentos"
    ''' <summary>
    ''' The defaulting pass must run before the formatting pass, because CDbl throws on non-numeric
    ''' text. When any step throws, the remaining boxes keep their current text and control jumps
    ''' straight to the Catch.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            ' The status text is set before the work starts, and DoEvents gives the status bar a
            ' chance to repaint while this method holds the UI thread. DoEvents also processes any
            ' pending user input at this point.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            ' IsNumeric is False for empty text, so a blank box becomes "0". The integer is
            ' converted to text implicitly when assigned to Text.
            If Not IsNumeric(Me.txt_NrEstoque_Minimo.Text) Then Me.txt_NrEstoque_Minimo.Text = 0
            If Not IsNumeric(Me.txt_NrEstoque_Maximo.Text) Then Me.txt_NrEstoque_Maximo.Text = 0
            If Not IsNumeric(Me.txt_NrDias_Reposicao.Text) Then Me.txt_NrDias_Reposicao.Text = 0
            If Not IsNumeric(Me.txt_NrPeso_Bruto.Text) Then Me.txt_NrPeso_Bruto.Text = 0
            If Not IsNumeric(Me.txt_NrPeso_Liquido.Text) Then Me.txt_NrPeso_Liquido.Text = 0
            If Not IsNumeric(Me.txt_PrComissao.Text) Then Me.txt_PrComissao.Text = 0
            If Not IsNumeric(Me.txt_PrFunrural.Text) Then Me.txt_PrFunrural.Text = 0
            If Not IsNumeric(Me.txt_FatorConversaoUnidadeTributavel.Text) Then Me.txt_FatorConversaoUnidadeTributavel.Text = 0
            If Not IsNumeric(Me.txt_PrICMS_DUF.Text) Then Me.txt_PrICMS_DUF.Text = 0
            If Not IsNumeric(Me.txt_PrIPI.Text) Then Me.txt_PrIPI.Text = 0
            If Not IsNumeric(Me.txt_PrMargem_ST.Text) Then Me.txt_PrMargem_ST.Text = 0
            If Not IsNumeric(Me.txt_PrMargem_ST_Emp_Simples.Text) Then Me.txt_PrMargem_ST_Emp_Simples.Text = 0
            If Not IsNumeric(Me.txt_PrRed_ICMS.Text) Then Me.txt_PrRed_ICMS.Text = 0
            ' The index box is the only one whose default is 1 instead of 0.
            If Not IsNumeric(Me.txt_NrIndice.Text) Then Me.txt_NrIndice.Text = 1
            If Not IsNumeric(Me.txt_VlReposicao.Text) Then Me.txt_VlReposicao.Text = 0
            If Not IsNumeric(Me.txt_VlVenda.Text) Then Me.txt_VlVenda.Text = 0
            If Not IsNumeric(Me.txt_VlVenda_Minimo.Text) Then Me.txt_VlVenda_Minimo.Text = 0
            If Not IsNumeric(Me.txt_Valor_Pauta.Text) Then Me.txt_Valor_Pauta.Text = 0
            If Not IsNumeric(Me.txt_II.Text) Then Me.txt_II.Text = 0
            If Not IsNumeric(Me.txt_NrDensidade.Text) Then Me.txt_NrDensidade.Text = 0
            If Not IsNumeric(Me.txt_NrAltura.Text) Then Me.txt_NrAltura.Text = 0
            If Not IsNumeric(Me.txt_NrLargura.Text) Then Me.txt_NrLargura.Text = 0
            If Not IsNumeric(Me.txt_NrComprimento.Text) Then Me.txt_NrComprimento.Text = 0
            If Not IsNumeric(Me.txt_NrEspessura.Text) Then Me.txt_NrEspessura.Text = 0
            If Not IsNumeric(Me.txt_NrCorte.Text) Then Me.txt_NrCorte.Text = 0
            If Not IsNumeric(Me.txt_NrIndice.Text) Then Me.txt_NrIndice.Text = 1
            If Not IsNumeric(Me.txt_VlVenda_Dois.Text) Then Me.txt_VlVenda_Dois.Text = 0
            If Not IsNumeric(Me.txt_VlCusto_Gerencial.Text) Then Me.txt_VlCusto_Gerencial.Text = 0
            If Not IsNumeric(Me.txt_VlCusto_Final.Text) Then Me.txt_VlCusto_Final.Text = 0
            If Not IsNumeric(Me.txt_Dacon_AlCofins.Text) Then Me.txt_Dacon_AlCofins.Text = 0
            If Not IsNumeric(Me.txt_Dacon_AlPis.Text) Then Me.txt_Dacon_AlPis.Text = 0
            If Not IsNumeric(Me.txt_Dacon_AlCofinsEntrada.Text) Then Me.txt_Dacon_AlCofinsEntrada.Text = 0
            If Not IsNumeric(Me.txt_Dacon_AlPISEntrada.Text) Then Me.txt_Dacon_AlPISEntrada.Text = 0
            If Not IsNumeric(Me.txt_NrConcentracao.Text) Then Me.txt_NrConcentracao.Text = 0
            If Not IsNumeric(Me.txt_NrAltura_Minima.Text) Then Me.txt_NrAltura_Minima.Text = 0
            If Not IsNumeric(Me.txt_NrLargura_Minima.Text) Then Me.txt_NrLargura_Minima.Text = 0
            If Not IsNumeric(Me.txt_NrEmbalagem_Venda.Text) Then Me.txt_NrEmbalagem_Venda.Text = 0
            If Not IsNumeric(Me.txt_NrMetro_Quadrado_Minimo.Text) Then Me.txt_NrMetro_Quadrado_Minimo.Text = 0
            If Not IsNumeric(Me.txt_NrIndice_CalculoQtde_Peso.Text) Then Me.txt_NrIndice_CalculoQtde_Peso.Text = 0
            If Not IsNumeric(Me.txt_NrAliquota_Tributo_NF_Importacao.Text) Then Me.txt_NrAliquota_Tributo_NF_Importacao.Text = 0
            If Not IsNumeric(Me.txt_NrAliquota_Tributo_NF.Text) Then Me.txt_NrAliquota_Tributo_NF.Text = 0
            If Not IsNumeric(Me.txt_Lucro_Estimado.Text) Then Me.txt_Lucro_Estimado.Text = 0
            If Not IsNumeric(Me.txt_Lucro_Minimo_Estimado.Text) Then Me.txt_Lucro_Minimo_Estimado.Text = 0
            If Not IsNumeric(Me.txt_PrDespesa_Alocada_Markup.Text) Then Me.txt_PrDespesa_Alocada_Markup.Text = 0
            If Not IsNumeric(Me.txt_PrCusto_Alocado_Markup.Text) Then Me.txt_PrCusto_Alocado_Markup.Text = 0
            If Not IsNumeric(Me.txt_PIS_Qtde.Text) Then Me.txt_PIS_Qtde.Text = 0
            If Not IsNumeric(Me.txt_COFINS_Qtde.Text) Then Me.txt_COFINS_Qtde.Text = 0
            If Not IsNumeric(Me.txt_IPI_Qtde.Text) Then Me.txt_IPI_Qtde.Text = 0
            If Not IsNumeric(Me.txt_Qtde_Unitario.Text) Then Me.txt_Qtde_Unitario.Text = 0
            If Not IsNumeric(Me.txt_NrIndice_Volume.Text) Then Me.txt_NrIndice_Volume.Text = 0
            If Not IsNumeric(Me.txt_Quantidade_Selos.Text) Then Me.txt_Quantidade_Selos.Text = 0
            If Not IsNumeric(Me.txtAreaAtendida.Text) Then Me.txtAreaAtendida.Text = 0
            If Not IsNumeric(Me.txtValorMpcAnvisa.Text) Then Me.txtValorMpcAnvisa.Text = 0
            If Not IsNumeric(Me.txtPercentualRetencaoPis.Text) Then Me.txtPercentualRetencaoPis.Text = 0
            If Not IsNumeric(Me.txtPercentualRetencaoCofins.Text) Then Me.txtPercentualRetencaoCofins.Text = 0
            If Not IsNumeric(Me.txt_PrAliquota_Imposto_Seletivo.Text) Then Me.txt_PrAliquota_Imposto_Seletivo.Text = 0

            ' Values 0 through 7 pick a mask with that many decimal places, and any other value
            ' leaves the text untouched. The count of # before the 0 does not change the group
            ' size, which follows the current culture. For example, 1234.5 with case 3 becomes
            ' "1,234.500" under a culture that groups with a comma and uses a point for decimals,
            ' or "1.234,500" under one that swaps them.
            Select Case Me.Numero_Casas_Decimais_VlVenda_Minimo
                Case 0 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#0")
                Case 1 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,#0.0")
                Case 2 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,##0.00")
                Case 3 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,###0.000")
                Case 4 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,####0.0000")
                Case 5 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,#####0.00000")
                Case 6 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,######0.000000")
                Case 7 : Me.txt_VlVenda_Minimo.Text = Format(CDbl(Me.txt_VlVenda_Minimo.Text), "#,#######0.0000000")
            End Select
            ' The sale price setting drives three values at once: both sale price boxes and
            ' Vl_Venda_Aux. They therefore always show the same number of decimals.
            Select Case Me.Numero_Casas_Decimais_VlVenda
                Case 0 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#0")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#0")
                    ' Vl_Venda_Aux is only reformatted when it already holds a numeric value.
                    ' Unlike the text boxes, it is not given a default, so a non-numeric value is
                    ' left as is instead of making CDbl throw.
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#0")
                Case 1 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,#0.0")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,#0.0")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,#0.0")
                Case 2 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,##0.00")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,##0.00")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,##0.00")
                Case 3 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,###0.000")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,###0.000")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,###0.000")
                Case 4 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,####0.0000")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,####0.0000")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,####0.0000")
                Case 5 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,#####0.00000")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,#####0.00000")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,#####0.00000")
                Case 6 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,######0.000000")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,######0.000000")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,######0.000000")
                Case 7 : Me.txt_VlVenda.Text = Format(CDbl(Me.txt_VlVenda.Text), "#,#######0.0000000")
                    Me.txt_VlVenda_Dois.Text = Format(CDbl(Me.txt_VlVenda_Dois.Text), "#,#######0.0000000")
                    If IsNumeric(Me.Vl_Venda_Aux) Then Me.Vl_Venda_Aux = Format(CDbl(Me.Vl_Venda_Aux), "#,#######0.0000000")
            End Select

            ' From here on each field has a fixed mask that ignores the decimal-place settings.
            ' Format rounds to the mask, so any digits beyond its last decimal place are lost from
            ' the box's text.
            Me.txt_NrIndice_CalculoQtde_Peso.Text = Format(CDbl(Me.txt_NrIndice_CalculoQtde_Peso.Text), "#,#####0.00000")
            Me.txt_NrAltura.Text = Format(CDbl(Me.txt_NrAltura.Text), "#,####0.000")
            ' Unlike the other boxes, the width value passes through Funcoes.ToDecimal, with 0D as
            ' its second argument, before CDbl.
            Me.txt_NrLargura.Text = Format(CDbl(Funcoes.ToDecimal(Me.txt_NrLargura.Text, 0D)), "#,####0.000")
            Me.txt_NrComprimento.Text = Format(CDbl(Me.txt_NrComprimento.Text), "#,####0.0000")
            ' These calls pass the text straight to Format with the named format "Standard", which
            ' gives group separators and two decimals. For example, "1234.5" becomes "1,234.50"
            ' under a culture with a comma group separator and a point decimal separator.
            Me.txt_NrEspessura.Text = Format(Me.txt_NrEspessura.Text, "Standard")
            Me.txt_NrCorte.Text = Format(CDbl(Me.txt_NrCorte.Text), "#,####0.0000")
            Me.txt_NrEstoque_Minimo.Text = Format(Me.txt_NrEstoque_Minimo.Text, "Standard")
            Me.txt_NrEstoque_Maximo.Text = Format(Me.txt_NrEstoque_Maximo.Text, "Standard")
            Me.txt_NrDias_Reposicao.Text = Format(Me.txt_NrDias_Reposicao.Text, "Standard")
            ' Gross and net weight keep five decimal places. For example, 2.5 becomes "2.50000".
            Me.txt_NrPeso_Bruto.Text = Format(CDbl(Me.txt_NrPeso_Bruto.Text), "#,###0.00000")
            Me.txt_NrPeso_Liquido.Text = Format(CDbl(Me.txt_NrPeso_Liquido.Text), "#,###0.00000")
            Me.txt_PrComissao.Text = Format(Me.txt_PrComissao.Text, "Standard")
            Me.txt_PrFunrural.Text = Format(Me.txt_PrFunrural.Text, "Standard")
            ' The taxable-unit conversion factor is the only field shown with six decimal places.
            Me.txt_FatorConversaoUnidadeTributavel.Text = Format(CDbl(Me.txt_FatorConversaoUnidadeTributavel.Text), "#,#####0.000000")
            Me.txt_PrICMS_DUF.Text = Format(Me.txt_PrICMS_DUF.Text, "Standard")
            Me.txt_PrIPI.Text = Format(Me.txt_PrIPI.Text, "Standard")
            Me.txt_PrMargem_ST.Text = Format(Me.txt_PrMargem_ST.Text, "Standard")
            Me.txt_PrMargem_ST_Emp_Simples.Text = Format(Me.txt_PrMargem_ST_Emp_Simples.Text, "Standard")
            ' The ICMS reduction uses four decimals, so for example 12.123456 is shown as
            ' "12.1235" after rounding.
            Me.txt_PrRed_ICMS.Text = Format(CDbl(Me.txt_PrRed_ICMS.Text), "#,####0.0000")
            Me.txt_VlReposicao.Text = Format(CDbl(Me.txt_VlReposicao.Text), "#,####0.0000")
            Me.txt_VlCusto_Final.Text = Format(CDbl(Me.txt_VlCusto_Final.Text), "#,#####0.00000")
            Me.txt_II.Text = Format(Me.txt_II.Text, "Standard")

            ' Both index boxes, here and txt_NrIndice_Volume further down, take whatever
            ' ObterQuantidadeCasasDecimaisVolume returns for their current text, instead of a
            ' Format mask.
            Me.txt_NrIndice.Text = ObterQuantidadeCasasDecimaisVolume(Me.txt_NrIndice.Text)
            Me.txt_NrDensidade.Text = Format(CDbl(Me.txt_NrDensidade.Text), "#,####0.0000")
            Me.txt_NrConcentracao.Text = Format(CDbl(Me.txt_NrConcentracao.Text), "Standard")
            Me.txt_VlCusto_Gerencial.Text = Format(CDbl(Me.txt_VlCusto_Gerencial.Text), "#,#####0.00000")
            ' The four Dacon rates, covering COFINS and PIS on output and on entry, share a
            ' four-decimal mask.
            Me.txt_Dacon_AlCofins.Text = Format(CDbl(Me.txt_Dacon_AlCofins.Text), "#,####0.0000")
            Me.txt_Dacon_AlPis.Text = Format(CDbl(Me.txt_Dacon_AlPis.Text), "#,####0.0000")
            Me.txt_Dacon_AlCofinsEntrada.Text = Format(CDbl(Me.txt_Dacon_AlCofinsEntrada.Text), "#,####0.0000")
            Me.txt_Dacon_AlPISEntrada.Text = Format(CDbl(Me.txt_Dacon_AlPISEntrada.Text), "#,####0.0000")
            ' Here, unlike the earlier "Standard" calls, the text is converted with CDbl before
            ' "Standard" is applied, so each value is formatted as a Double.
            Me.txt_NrAltura_Minima.Text = Format(CDbl(Me.txt_NrAltura_Minima.Text), "Standard")
            Me.txt_NrLargura_Minima.Text = Format(CDbl(Me.txt_NrLargura_Minima.Text), "Standard")
            Me.txt_NrEmbalagem_Venda.Text = Format(CDbl(Me.txt_NrEmbalagem_Venda.Text), "Standard")
            Me.txt_NrMetro_Quadrado_Minimo.Text = Format(CDbl(Me.txt_NrMetro_Quadrado_Minimo.Text), "Standard")
            Me.txt_NrAliquota_Tributo_NF_Importacao.Text = Format(Me.txt_NrAliquota_Tributo_NF_Importacao.Text, "Standard")
            Me.txt_NrAliquota_Tributo_NF.Text = Format(Me.txt_NrAliquota_Tributo_NF.Text, "Standard")
            ' Allocated expense and cost percentages, the estimated profits and the PIS, COFINS,
            ' IPI and unit quantities all use the same five-decimal mask.
            Me.txt_PrDespesa_Alocada_Markup.Text = Format(CDbl(Me.txt_PrDespesa_Alocada_Markup.Text), "#,#####0.00000")
            Me.txt_PrCusto_Alocado_Markup.Text = Format(CDbl(Me.txt_PrCusto_Alocado_Markup.Text), "#,#####0.00000")
            Me.txt_Lucro_Estimado.Text = Format(CDbl(Me.txt_Lucro_Estimado.Text), "#,#####0.00000")
            Me.txt_Lucro_Minimo_Estimado.Text = Format(CDbl(Me.txt_Lucro_Minimo_Estimado.Text), "#,#####0.00000")
            Me.txt_PIS_Qtde.Text = Format(CDbl(Me.txt_PIS_Qtde.Text), "#,#####0.00000")
            Me.txt_COFINS_Qtde.Text = Format(CDbl(Me.txt_COFINS_Qtde.Text), "#,#####0.00000")
            Me.txt_IPI_Qtde.Text = Format(CDbl(Me.txt_IPI_Qtde.Text), "#,#####0.00000")
            Me.txt_Qtde_Unitario.Text = Format(CDbl(Me.txt_Qtde_Unitario.Text), "#,#####0.00000")
            Me.txt_NrIndice_Volume.Text = ObterQuantidadeCasasDecimaisVolume(Me.txt_NrIndice_Volume.Text)
            Me.txtAreaAtendida.Text = Format(Me.txtAreaAtendida.Text, "Standard")
            ' The ANVISA value and the PIS and COFINS withholding percentages use a two-decimal
            ' mask with grouping. For example, 1500 becomes "1,500.00".
            Me.txtValorMpcAnvisa.Text = Format(CDbl(Me.txtValorMpcAnvisa.Text), "#,#####0.00")
            Me.txtPercentualRetencaoPis.Text = Format(CDbl(Me.txtPercentualRetencaoPis.Text), "#,#####0.00")
            Me.txtPercentualRetencaoCofins.Text = Format(CDbl(Me.txtPercentualRetencaoCofins.Text), "#,#####0.00")
            Me.txt_PrAliquota_Imposto_Seletivo.Text = Format(CDbl(Me.txt_PrAliquota_Imposto_Seletivo.Text), "Standard")

            ' The guideline value follows the same 0 to 7 decimal scheme as the sale prices,
            ' driven by its own setting. A setting outside that range leaves the text as the
            ' defaulting pass left it.
            Select Case Me.Numero_Casas_Decimais_Valor_Pauta
                Case 0 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#0")
                Case 1 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,#0.0")
                Case 2 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,##0.00")
                Case 3 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,###0.000")
                Case 4 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,####0.0000")
                Case 5 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,#####0.00000")
                Case 6 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,######0.000000")
                Case 7 : Me.txt_Valor_Pauta.Text = Format(CDbl(Me.txt_Valor_Pauta.Text), "#,#######0.0000000")
            End Select

            ' The status only returns to "Pronto." when every step has succeeded. The Catch branch
            ' does not set the status text itself.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error text combines the exception message with the running method's name,
            ' obtained through reflection. The form's Name is passed as the second argument.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
