' Cleans up and formats the numeric text boxes of the simplified invoice form, and builds an extra
' key for the note. Formata_Campos first puts a default into every money, tax and quantity field
' that does not hold a number. It then rewrites each field with a fixed decimal pattern. Quantity
' and unit-price precision come from Numero_Casas_Decimais_Quantidade and
' Numero_Casas_Decimais_Vl_Unitario. While it runs, the status bar on frm_Principal shows a wait
' message. MontarChaveAdicionalNota asks DanfeNF for a key built from lbl_Cod's text and returns
' it, or an empty string.
Imports Mivorio.Empresarial.Negocios
Imports Biblioteca
Imports nMivorio.Design
Imports dalroLor.TabOrder

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region "DANFE EA"
    ''' <summary>
    ''' The defaulting pass has to run before the formatting pass. Every CDbl call below would throw
    ''' on text such as "" or "abc". With the default in place, a blank field formats as zero
    ''' instead of ending in the Catch block.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint the wait message before the form's fields are
            ' reformatted.
            Application.DoEvents()

            ' TRATAMENTO PARA EVITAR ERROS DE CONVERÇÃO COM VALORES VAZIOS
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 0

            If Not IsNumeric(txt_VlOutras.Text) Then txt_VlOutras.Text = 0

            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0

            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then Pr_Maximo_Desconto_Usuario = 0

            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then Pr_Maximo_Desconto_Usuario = 0

            If Not IsNumeric(Pr_Desconto) Then Pr_Desconto = 0

            If Not IsNumeric(txt_VlFrete_NF.Text) Then txt_VlFrete_NF.Text = 0

            ' Quantity defaults to 1, not 0, so an item with a blank or non-numeric quantity
            ' counts as one unit.
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1

            If Not IsNumeric(ed_VlTotal_Item.Text) Then ed_VlTotal_Item.Text = 0

            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0

            If Not IsNumeric(txt_VlDesconto_Item.Text) Then txt_VlDesconto_Item.Text = 0

            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

            If Not IsNumeric(ed_TotalVolumes.Text) Then ed_TotalVolumes.Text = 0

            If Not IsNumeric(ed_DescTotal.Text) Then ed_DescTotal.Text = 0

            If Not IsNumeric(ed_Icms.Text) Then ed_Icms.Text = 0

            If Not IsNumeric(ed_icmsSt.Text) Then ed_icmsSt.Text = 0

            If Not IsNumeric(ed_ipi.Text) Then ed_ipi.Text = 0

            If Not IsNumeric(ed_fcpSt.Text) Then ed_fcpSt.Text = 0

            If Not IsNumeric(ed_vlTotalNf.Text) Then ed_vlTotalNf.Text = 0

            If Not IsNumeric(ed_TotalMoeda.Text) Then ed_TotalMoeda.Text = 0

            If Not IsNumeric(txt_QtdBebida.Text) Then txt_QtdBebida.Text = 0

            If Not IsNumeric(txt_QtdCharuto.Text) Then txt_QtdCharuto.Text = 0

            If Not IsNumeric(txt_QtdCigarro.Text) Then txt_QtdCigarro.Text = 0

            If Not IsNumeric(txt_QtdFumo.Text) Then txt_QtdFumo.Text = 0

            ' The remaining checks use block form, but the rule is the same as above: any
            ' non-numeric text becomes 0.
            If Not IsNumeric(txt_QtdTotalTalroLix.Text) Then
                txt_QtdTotalTalroLix.Text = 0
            End If

            If Not IsNumeric(ed_ValorImpostoSeletivo.Text) Then
                ed_ValorImpostoSeletivo.Text = 0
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

            ' When AcaoLocalizar is set, this two-decimal pass is skipped for the item total. The
            ' field still gets the "Standard" format near the end of the method.
            If Not Me.AcaoLocalizar Then
                ' Format follows the current culture's separators. Under an invariant culture,
                ' 1234.5 becomes "1,234.50"; under a Brazilian culture it becomes "1.234,50".
                ' Extra '#' signs before the comma do not change the output.
                ed_VlTotal_Item.Text = Format(CDbl(ed_VlTotal_Item.Text), "#,####0.00")
            End If
            ed_TotalVl_Produtos.Text = Format(CDbl(ed_TotalVl_Produtos.Text), "#,####0.00")
            ' The exchange-rate field keeps four decimals, for example 5.1 becomes "5.1000",
            ' unlike the two-decimal money totals.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")
            ed_DescTotal.Text = Format(CDbl(ed_DescTotal.Text), "#,####0.00")
            ed_Icms.Text = Format(CDbl(ed_Icms.Text), "#,####0.00")
            ed_icmsSt.Text = Format(CDbl(ed_icmsSt.Text), "#,####0.00")
            ed_ipi.Text = Format(CDbl(ed_ipi.Text), "#,####0.00")
            ed_fcpSt.Text = Format(CDbl(ed_fcpSt.Text), "#,####0.00")
            ' Total volumes use three decimals, for example 12 becomes "12.000".
            ed_TotalVolumes.Text = Format(CDbl(ed_TotalVolumes.Text), "#,####0.000")
            ed_vlTotalNf.Text = Format(CDbl(ed_vlTotalNf.Text), "#,####0.00")
            ed_TotalMoeda.Text = Format(CDbl(ed_TotalMoeda.Text), "#,####0.00")
            ' These fields use the "Standard" named format, which groups thousands and shows two
            ' decimals. They are passed as text rather than through CDbl.
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            txt_VlFrete_NF.Text = Format(txt_VlFrete_NF.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_VlDesconto_Item.Text = Format(txt_VlDesconto_Item.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")

            ' The quantity precision picks one pattern for all quantity fields. With precision 3,
            ' a quantity of "2" becomes "2.000". A value outside 0 to 7 matches no case, so the
            ' quantity fields keep the text left by the defaulting pass.
            Select Case Me.Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#0")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#0")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#0")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#0")
                    ' The TalroLix total uses "#0" patterns without the thousands comma, so it is
                    ' never grouped. The other quantity fields use grouping from precision 1
                    ' upward.
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.0")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.0")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.0")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.0")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.00")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.00")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.00")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.00")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.000")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.000")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.000")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.000")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.0000")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.0000")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.0000")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.0000")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.00000")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.00000")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.00000")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.00000")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.00000")

                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.000000")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.000000")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.000000")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.000000")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
                    txt_QtdBebida.Text = Format(CDbl(txt_QtdBebida.Text), "#,#0.0000000")
                    txt_QtdCharuto.Text = Format(CDbl(txt_QtdCharuto.Text), "#,#0.0000000")
                    txt_QtdCigarro.Text = Format(CDbl(txt_QtdCigarro.Text), "#,#0.0000000")
                    txt_QtdFumo.Text = Format(CDbl(txt_QtdFumo.Text), "#,#0.0000000")
                    txt_QtdTotalTalroLix.Text = Format(CDbl(txt_QtdTotalTalroLix.Text), "#0.0000000")
            End Select

            ' Whole-unit items override the precision chosen above by rounding the quantity to an
            ' integer, so 2.6 becomes "3". This must stay after the Select, or the Select would
            ' overwrite it.
            If Me.X_Unidade_Inteira Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                ' Setting Text moves the caret to the start of the box. When the user is in the
                ' quantity box, Shift+End is sent to select from the caret to the end of the text.
                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    Windows.Forms.SendKeys.Send("+{END}")
                End If
            End If

            ' Unit-price precision also reformats valorUnitarioSugerido and valorDiferencaIcmsSt,
            ' so the suggested price and the ICMS ST difference use the same number of decimals as
            ' the unit price field. With precision 4, a unit price of 3.5 becomes "3.5000".
            Select Case Me.Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#0")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#0.0")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#0.0")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    valorUnitarioSugerido = FormatNumber(Convert.ToDouble(valorUnitarioSugerido), 2)
                    valorDiferencaIcmsSt = FormatNumber(Convert.ToDouble(valorDiferencaIcmsSt), 2)
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,###0.000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,###0.000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,####0.0000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,####0.0000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#####0.00000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#####0.00000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")

                Case 6
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,######0.000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,######0.000000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    valorUnitarioSugerido = Format(valorUnitarioSugerido, "#,#######0.0000000")
                    valorDiferencaIcmsSt = Format(valorDiferencaIcmsSt, "#,#######0.0000000")
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ' The item total gets its final "Standard" form here, after the quantity and unit
            ' price are settled. This covers the AcaoLocalizar case, where the earlier two-decimal
            ' format was skipped.
            ed_VlTotal_Item.Text = Format(ed_VlTotal_Item.Text, "Standard")
            ' "Pronto." is set only when every step succeeds. If a conversion throws, the Catch
            ' block runs and the wait message stays in the status bar.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error text adds the current method's name, taken through reflection, and the
            ' form name goes along so Trata_Erros can tell where the failure came from.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With no As clause, the function returns Object. Callers receive either the key DanfeNF
    ''' builds or an empty string.
    ''' </summary>
    Private Function MontarChaveAdicionalNota()
        Dim chaveAdicional As String
        Dim danfe As New Mivorio.Empresarial.Servico.DanfeNF

        ' The note code shown in lbl_Cod is the only form value passed to DanfeNF, together with
        ' the flag True.
        chaveAdicional = danfe.MontarChaveAdicional(lbl_Cod.Text, True)

        ' In VB string comparison, Nothing equals "". A Nothing result therefore fails this test
        ' and the function returns "", so callers never get Nothing.
        If chaveAdicional <> "" Then
            Return chaveAdicional
        End If

        Return ""
    End Function
#End Region

End Class
