' Implements the market-comparison calculation for an evaluated item and how it is saved to a
' per-user temporary table. Calcula_Custos reads the item's own unit price, its average cost and
' up to five competitor prices from the form. It writes percentage gaps, the market average, the
' price rank and the margins to labels, and keeps the rank, margins and average in fields.
' Carrega_Temporaria then uses those fields to rebuild the current user's rows in
' TMP_AVALIACAO_MERCADO, so it must run after Calcula_Custos to store up-to-date figures.
Imports ADODB

Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Double copy of the market average, used by Carrega_Temporaria; it becomes NaN when no
    ''' competitor price is above zero, because the average is then 0/0.
    ''' </summary>
    Private Vl_Medio_Mercado_Atual As Double

    ''' <summary>
    ''' Recomputes every comparison figure from the form's current text values, so it can be called
    ''' again after any price field changes.
    ''' </summary>
    Private Sub Calcula_Custos()

        Try

            ' With no evaluation loaded nothing is recalculated, and the labels keep whatever they
            ' showed before.
            If lbl_Cod.Text = "" Then Exit Sub

            ' These accumulators are kept as text, and late-bound conversion turns them to Double
            ' and back (current culture) on each arithmetic step or comparison.
            Dim QTD_CONCORRENTE As String = 0
            Dim SOMA_PRECO As String = 0
            Dim MELHOR_PRECO_CONCORRENTE As String = 0
            Dim MAIOR_PRECO_CONCORRENTE As String = 0
            Dim VL_MEDIO_MERCADO As String = 0

            ' Cleared first so that, when the average cost is not positive, Carrega_Temporaria
            ' sees blanks and stores 0 instead of margins from an earlier item.
            Vl_Margem_Custo_Medio = String.Empty
            Vl_Margem_Maior = String.Empty
            Vl_Margem_Menor = String.Empty

            ' Rank starts at first place and drops one place per competitor strictly cheaper than
            ' the item, e.g. two cheaper competitors out of five give 3º.
            Posicao = 1

            ' Blank or zero competitor fields are ignored; non-numeric text makes the conversion
            ' throw and skips the rest of the method. When the competitor is cheaper, the label
            ' shows how far the item's price is above theirs, e.g. item 110 vs competitor 100
            ' gives 10.00 % in red. Otherwise it shows how far theirs is above the item's, e.g.
            ' 125 vs 100 gives 25.00 % in blue, and an equal price gives 0.00 % blue without
            ' changing the rank.
            If txt_VlUnit_Concorrente1.Text > 0 Then
                If CDbl(txt_VlUnit_Concorrente1.Text) < CDbl(txt_VlUnitario.Text) Then
                    Posicao += 1
                    lbl_Result_Conc_1.Text = Format(((txt_VlUnitario.Text * 100) / txt_VlUnit_Concorrente1.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_1.ForeColor = Color.Red
                Else
                    lbl_Result_Conc_1.Text = Format(((txt_VlUnit_Concorrente1.Text * 100) / txt_VlUnitario.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_1.ForeColor = Color.Blue
                End If

                SOMA_PRECO = SOMA_PRECO + CDbl(txt_VlUnit_Concorrente1.Text)
                QTD_CONCORRENTE = QTD_CONCORRENTE + 1

                If CDbl(MAIOR_PRECO_CONCORRENTE) < CDbl(txt_VlUnit_Concorrente1.Text) Then
                    MAIOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente1.Text
                End If

                ' Zero works as the "no minimum yet" marker because only prices above zero reach
                ' this point, so the first accepted price always becomes the minimum.
                If MELHOR_PRECO_CONCORRENTE = 0 Then
                    MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente1.Text
                Else
                    If CDbl(MELHOR_PRECO_CONCORRENTE) > CDbl(txt_VlUnit_Concorrente1.Text) Then
                        MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente1.Text
                    End If
                End If

            Else
                lbl_Result_Conc_1.Text = String.Empty
            End If

            ' Same comparison and accumulation as for competitor 1, applied to competitor 2.
            If txt_VlUnit_Concorrente2.Text > 0 Then
                If CDbl(txt_VlUnit_Concorrente2.Text) < CDbl(txt_VlUnitario.Text) Then
                    Posicao += 1
                    lbl_Result_Conc_2.Text = Format(((txt_VlUnitario.Text * 100) / txt_VlUnit_Concorrente2.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_2.ForeColor = Color.Red
                Else
                    lbl_Result_Conc_2.Text = Format(((txt_VlUnit_Concorrente2.Text * 100) / txt_VlUnitario.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_2.ForeColor = Color.Blue
                End If

                SOMA_PRECO = SOMA_PRECO + CDbl(txt_VlUnit_Concorrente2.Text)
                QTD_CONCORRENTE = QTD_CONCORRENTE + 1

                If CDbl(MAIOR_PRECO_CONCORRENTE) < CDbl(txt_VlUnit_Concorrente2.Text) Then
                    MAIOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente2.Text
                End If

                If MELHOR_PRECO_CONCORRENTE = 0 Then
                    MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente2.Text
                Else
                    If CDbl(MELHOR_PRECO_CONCORRENTE) > CDbl(txt_VlUnit_Concorrente2.Text) Then
                        MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente2.Text
                    End If
                End If
            Else
                lbl_Result_Conc_2.Text = String.Empty
            End If

            ' Same steps for competitor 3.
            If txt_VlUnit_Concorrente3.Text > 0 Then
                If CDbl(txt_VlUnit_Concorrente3.Text) < CDbl(txt_VlUnitario.Text) Then
                    Posicao += 1
                    lbl_Result_Conc_3.Text = Format(((txt_VlUnitario.Text * 100) / txt_VlUnit_Concorrente3.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_3.ForeColor = Color.Red
                Else
                    lbl_Result_Conc_3.Text = Format(((txt_VlUnit_Concorrente3.Text * 100) / txt_VlUnitario.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_3.ForeColor = Color.Blue
                End If

                SOMA_PRECO = SOMA_PRECO + CDbl(txt_VlUnit_Concorrente3.Text)
                QTD_CONCORRENTE = QTD_CONCORRENTE + 1

                If CDbl(MAIOR_PRECO_CONCORRENTE) < CDbl(txt_VlUnit_Concorrente3.Text) Then
                    MAIOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente3.Text
                End If

                If MELHOR_PRECO_CONCORRENTE = 0 Then
                    MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente3.Text
                Else
                    If CDbl(MELHOR_PRECO_CONCORRENTE) > CDbl(txt_VlUnit_Concorrente3.Text) Then
                        MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente3.Text
                    End If
                End If
            Else
                lbl_Result_Conc_3.Text = String.Empty
            End If

            ' Same steps for competitor 4.
            If txt_VlUnit_Concorrente4.Text > 0 Then
                If CDbl(txt_VlUnit_Concorrente4.Text) < CDbl(txt_VlUnitario.Text) Then
                    Posicao += 1
                    lbl_Result_Conc_4.Text = Format(((txt_VlUnitario.Text * 100) / txt_VlUnit_Concorrente4.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_4.ForeColor = Color.Red
                Else
                    lbl_Result_Conc_4.Text = Format(((txt_VlUnit_Concorrente4.Text * 100) / txt_VlUnitario.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_4.ForeColor = Color.Blue
                End If

                SOMA_PRECO = SOMA_PRECO + CDbl(txt_VlUnit_Concorrente4.Text)
                QTD_CONCORRENTE = QTD_CONCORRENTE + 1

                If CDbl(MAIOR_PRECO_CONCORRENTE) < CDbl(txt_VlUnit_Concorrente4.Text) Then
                    MAIOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente4.Text
                End If

                If MELHOR_PRECO_CONCORRENTE = 0 Then
                    MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente4.Text
                Else
                    If CDbl(MELHOR_PRECO_CONCORRENTE) > CDbl(txt_VlUnit_Concorrente4.Text) Then
                        MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente4.Text
                    End If
                End If
            Else
                lbl_Result_Conc_4.Text = String.Empty
            End If

            ' Same steps for competitor 5, the last slot; the totals are complete after this
            ' block.
            If txt_VlUnit_Concorrente5.Text > 0 Then
                If CDbl(txt_VlUnit_Concorrente5.Text) < CDbl(txt_VlUnitario.Text) Then
                    Posicao += 1
                    lbl_Result_Conc_5.Text = Format(((txt_VlUnitario.Text * 100) / txt_VlUnit_Concorrente5.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_5.ForeColor = Color.Red
                Else
                    lbl_Result_Conc_5.Text = Format(((txt_VlUnit_Concorrente5.Text * 100) / txt_VlUnitario.Text) - 100, "standard") & " %"
                    lbl_Result_Conc_5.ForeColor = Color.Blue
                End If

                SOMA_PRECO = SOMA_PRECO + CDbl(txt_VlUnit_Concorrente5.Text)
                QTD_CONCORRENTE = QTD_CONCORRENTE + 1

                If CDbl(MAIOR_PRECO_CONCORRENTE) < CDbl(txt_VlUnit_Concorrente5.Text) Then
                    MAIOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente5.Text
                End If

                If MELHOR_PRECO_CONCORRENTE = 0 Then
                    MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente5.Text
                Else
                    If CDbl(MELHOR_PRECO_CONCORRENTE) > CDbl(txt_VlUnit_Concorrente5.Text) Then
                        MELHOR_PRECO_CONCORRENTE = txt_VlUnit_Concorrente5.Text
                    End If
                End If
            Else
                lbl_Result_Conc_5.Text = String.Empty
            End If

            ' With no valid competitor this is 0/0 in floating point, which yields NaN rather than
            ' raising an error.
            VL_MEDIO_MERCADO = SOMA_PRECO / QTD_CONCORRENTE
            ' Computed again as Double so the insert can test for NaN and write it with
            ' invariant-culture formatting.
            Vl_Medio_Mercado_Atual = CDbl(SOMA_PRECO) / CDbl(QTD_CONCORRENTE)

            lbl_Vl_Medio_Mercado.Text = "Valor Médio de Mercado - R$ " & Format(VL_MEDIO_MERCADO, "standard")

            lbl_Posicao.Text = "Posição Entre os Pesquisados - " & Posicao & "º Melhor Preço"

            ' Margins are only meaningful over a positive cost; otherwise the margin labels are
            ' cleared and the fields stay blank.
            If txt_VlCustoMedio.Text > 0 Then
                ' Margin of each market price over the average cost, e.g. cost 80 and lowest
                ' competitor price 100 give ((100*100)/80)-100 = 25.00 %.
                Vl_Margem_Menor = ((MELHOR_PRECO_CONCORRENTE * 100) / txt_VlCustoMedio.Text) - 100
                Vl_Margem_Maior = ((MAIOR_PRECO_CONCORRENTE * 100) / txt_VlCustoMedio.Text) - 100
                Vl_Margem_Custo_Medio = ((VL_MEDIO_MERCADO * 100) / txt_VlCustoMedio.Text) - 100

                lbl_Vl_Custo_Medio_Menor.Text = "% Margem Sobre o Custo Médio ao Vender Pelo Menor Valor Mercado: " & Format(Vl_Margem_Menor, "standard") & " %"
                lbl_Vl_Custo_Medio_Maior.Text = "% Margem Sobre o Custo Médio ao Vender Pelo Maior Valor Mercado: " & Format(Vl_Margem_Maior, "standard") & " %"
                lbl_Vl_Custo_Medio_Medio.Text = "% Margem Sobre o Custo Médio ao Vender Pelo Valor Médio Mercado: " & Format(Vl_Margem_Custo_Medio, "standard") & " %"
            Else
                lbl_Vl_Custo_Medio_Menor.Text = String.Empty
                lbl_Vl_Custo_Medio_Maior.Text = String.Empty
                lbl_Vl_Custo_Medio_Medio.Text = String.Empty
            End If

        Catch ex As Exception
            ' Any conversion or calculation failure ends up here; labels already updated before
            ' the failure keep their new text.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Expects Calcula_Custos to have set the margins, rank and average for the same item
    ''' beforehand.
    ''' </summary>
    Public Sub Carrega_Temporaria()

        Try

            ' A blank margin (no positive cost) or a value that reads as NaN is stored as 0, so
            ' the SQL literal below is always a number.
            If Trim(Vl_Margem_Menor) = "" Then
                Vl_Margem_Menor = 0
            ElseIf Double.IsNaN(Vl_Margem_Menor) = True Then
                Vl_Margem_Menor = 0
            End If

            If Trim(Vl_Margem_Maior) = "" Then
                Vl_Margem_Maior = 0
            ElseIf Double.IsNaN(Vl_Margem_Maior) = True Then
                Vl_Margem_Maior = 0
            End If

            If Trim(Vl_Margem_Custo_Medio) = "" Then
                Vl_Margem_Custo_Medio = 0
            ElseIf Double.IsNaN(Vl_Margem_Custo_Medio) = True Then
                Vl_Margem_Custo_Medio = 0
            End If

            ' Only a numeric evaluation code is concatenated into the WHERE clause; otherwise
            ' nothing is deleted or inserted.
            If IsNumeric(lbl_Cod.Text) Then

                ' Removing the user's earlier rows first means the temporary table holds only the
                ' current evaluation for this user.
                CnBanco.Execute("DELETE FROM DBO.TMP_AVALIACAO_MERCADO WHERE CD_USUARIO = " & Codigo_Usuario)

                ' Copies the evaluation's rows from SEL_AVALIACAO_MERCADO_TMP and appends the
                ' calculated figures to each of them. The margins are current-culture text, so
                ' commas become dots for the SQL decimal literal (e.g. "12,5" becomes 12.5). The
                ' average is written in invariant culture, with NaN stored as 0.
                CnBanco.Execute("INSERT INTO DBO.TMP_AVALIACAO_MERCADO " &
                                "(CD_USUARIO, " &
                                "        CD_AVALIACAO, CD_MATERIAL, DS_MATERIAL, VL_VENDA, VL_MINIMO_VENDA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, DT_AVALIACAO, CD_AVALIADOR, DS_AVALIADOR, DS_OBS, CD_CONCORRENTE, DS_CONCORRENTE, VL_VENDA_CONCORRENTE, " &
                                "    VL_MEDIO_MERCADO, " &
                                "                                           PC_CUSTO_MEDIO_MENOR, " &
                                "                      PC_CUSTO_MEDIO_MAIOR, " &
                                "                      PC_CUSTO_MEDIO_CUSTO_MEDIO, " &
                                "              NR_POSICAO) " &
                                "SELECT                             " & Codigo_Usuario & ", CD_ID, " & _
                                "       CD_MATERIAL, DS_MATERIAL, VL_VENDA, VL_MINIMO_VENDA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, DT_AVALIACAO, CD_AVALIADOR, DS_AVALIADOR, DS_OBS, CD_CONCORRENTE, DS_CONCORRENTE, VL_VENDA_CONCORRENTE, " & If(Double.IsNaN(Vl_Medio_Mercado_Atual), 0.0, Vl_Medio_Mercado_Atual).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " & Replace(Vl_Margem_Menor, ",", ".") & ", " & Replace(Vl_Margem_Maior, ",", ".") & ", " & Replace(Vl_Margem_Custo_Medio, ",", ".") & ", " & Posicao & " " &
                                "FROM SEL_AVALIACAO_MERCADO_TMP " &
                                "WHERE CD_ID = " & lbl_Cod.Text & " " &
                                "ORDER BY VL_VENDA_CONCORRENTE")

            End If

        Catch ex As Exception
            ' Database or conversion errors are reported with this method's name, and any earlier
            ' delete is not undone.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
