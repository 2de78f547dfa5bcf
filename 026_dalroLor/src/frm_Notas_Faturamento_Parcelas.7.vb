' Generates the receivable installments (Contas_Receber rows) for the invoice's release from the
' selected payment form, and only when the installment grid is still empty. It starts from the
' header total and removes ICMS ST retentions, product retentions, item freight and IPI as the
' user and payment-form flags dictate, then applies the form's interest percentage. It splits the
' result over the form's detail records, one per installment, and gives leftover cents to the
' first installments. Each due date is moved to the customer's best day. When there is more than
' one installment, IPI, ICMS ST and freight are taken out of the split and added back to
' installment 1 afterwards.
Imports System.Reflection

Partial Public Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads header values from Dados_Cabecalho as text and relies on implicit conversion (Option
    ''' Strict Off), so header fields must hold numbers in the current culture's format or the Catch
    ''' block reports the error.
    ''' </summary>
    Private Sub Gerar_Parcelas_Normal()
        Try
            'LOAD O VALOR TOTAL DO PEDIDO ##################################################################################################
            If dgv_Detalhamento.RowCount > 0 Then
                Exit Sub
            End If

            ' CLng(ed_FrPagto.Text) is used in both queries below, so a non-numeric payment form
            ' ends the sub before anything is read or written.
            If IsNumeric(ed_FrPagto.Text) = False Then Exit Sub

            Dim Vl_Total As Double = Dados_Cabecalho.Vl_Total.Text

            ' Only an exact zero is rejected; a negative total passes and is later left untouched
            ' by the guarded subtractions.
            If Vl_Total = 0 Then
                Dim bResp As MsgBoxResult = MsgBox(Chr(13) + "Valor da parcela não pode ser igual a ZERO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            '######################################################################################################################################################

            'BUSCA OS DADOS DO COMPLEMENTO DA FORMA DE PAGAMENTO ##################################################################################################
            Dim Pc_Juros_Mora As String = ""
            Dim Pc_Juros As String = ""
            Dim Juros As String = ""
            Dim Parcelas As String = ""
            Dim Complemento As Boolean = False
            Dim Ipi_Incluso As Boolean = False
            Dim Vl_Icms_St As String = ""
            Dim Retencoes_ICMS As Boolean = False
            Dim Retencoes_Produto As Boolean = False
            Dim Fl_Calcula_Juros_Mora As Boolean = False
            Dim Fl_Calcula_Frete As Boolean = False

            My.Forms.frm_Principal.st_Status.Text = "Buscando Dados do Pagamento do Pedido..."
            Application.DoEvents()

            ' The result decides whether ICMS retentions are kept in the total; Boolean conversion
            ' of the returned value is implicit.
            Retencoes_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "517", "Parametro_Usuario", "Codigo = " & CLng(Dados_Cabecalho.Cod_Entidade.Text))
            My.Forms.frm_Principal.st_Status.Text = "Situando Forma de Pagamento..."
            Application.DoEvents()

            Dim Rs_SQL As New ADODB.Recordset
            Dim sSQL_01 As String = ""

            With Rs_SQL
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                sSQL_01 = "Select * From Cadastro_Formas_Pagamento Where (Codigo = " & CLng(ed_FrPagto.Text) & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_SQL, sSQL_01)
                sSQL_01 = String.Empty
                ' With no matching payment form, every flag stays False and the percentage strings
                ' stay empty, so no deductions, interest or prompts apply.
                If .RecordCount > 0 Then
                    Pc_Juros = .Fields("Pc_Juros").Value
                    Juros = .Fields("Juros").Value
                    Complemento = .Fields("CompPag").Value
                    Ipi_Incluso = .Fields("Ipi_Incluso").Value
                    Parcelas = .Fields("Parcelas").Value
                    Retencoes_Produto = .Fields("Retencao_Produto").Value
                    Fl_Calcula_Juros_Mora = .Fields("Fl_Calcula_Juros_Mora").Value
                    Fl_Calcula_Frete = .Fields("Fl_Calcula_Frete").Value
                End If
                Rs_SQL.Close()
                Rs_SQL = Nothing
            End With

            'RETIRA O VALOR DE RETENÇÕES DE ICMS DO TOTAL DE PRODUTOS ##################################################################################################
            If Retencoes_ICMS = False And Retencoes_Produto = True Then
                Vl_Icms_St = Dados_Cabecalho.Vl_Retencoes.Text
            End If

            If IsNumeric(Vl_Icms_St) = False Then
                Vl_Icms_St = "0"
            End If

            ' Vl_Icms_St is a string here; the subtraction converts it to Double implicitly.
            If Vl_Total > 0 Then
                Vl_Total = Vl_Total - Vl_Icms_St
            End If

            ' When neither retention flag is set but the form calculates late-payment interest,
            ' either product retentions or the summed item freight and IPI are removed from the
            ' base.
            If Retencoes_ICMS = False And Retencoes_Produto = False Then
                If Fl_Calcula_Juros_Mora = True Then
                    ' Product retentions, when positive, take precedence, and freight and IPI are
                    ' then left in the total.
                    If Dados_Cabecalho.Vl_Retencoes_Produtos.Text > 0 Then
                        My.Forms.frm_Principal.st_Status.Text = "Retirando Valores de Retenções do Total do Pedido..."
                        Application.DoEvents()
                        Vl_Total = Vl_Total - Dados_Cabecalho.Vl_Retencoes_Produtos.Text
                    Else
                        My.Forms.frm_Principal.st_Status.Text = "Retirando Valores de Frete e IPI do Total do Pedido..."
                        Application.DoEvents()

                        ' Both sums come from the release's item rows (Lancamento_Movimento), not
                        ' from the header's Vl_Frete or Vl_IPI fields.
                        Dim Vl_Frete As String = Sum_Campo_Tabela("Vl_Frete_Item", "Lancamento_Movimento", "Cod_Lancamento = " & CLng(Dados_Cabecalho.Cod_Lancamento.Text))
                        If Not IsNumeric(Vl_Frete) Then
                            Vl_Frete = "0"
                        End If

                        'chamado 61745
                        My.Forms.frm_Principal.st_Status.Text = "Retirando Valores de IPI do Total do Pedido..."
                        Application.DoEvents()

                        Dim Vl_Ipi As String = Sum_Campo_Tabela("Vl_Ipi", "Lancamento_Movimento", "Cod_Lancamento = " & CLng(Dados_Cabecalho.Cod_Lancamento.Text))
                        If Not IsNumeric(Vl_Ipi) Then
                            Vl_Ipi = "0"
                        End If

                        Vl_Total = Vl_Total - Vl_Frete
                        Vl_Total = Vl_Total - Vl_Ipi
                    End If
                End If

            End If

            ' Pc_Juros is later added as a plain amount to every installment's value, so an empty
            ' or invalid value must become zero.
            If Not IsNumeric(Pc_Juros) Then
                Pc_Juros = "0"
            End If
            If Not IsNumeric(Juros) Then
                Juros = "0"
            End If
            ' Juros is a percentage over the whole base, for example 1000 with Juros 2 becomes
            ' 1020.
            If Juros > 0 Then
                Vl_Total = Vl_Total + (Vl_Total * Juros / 100)
            End If

            '######################################################################################################################################################

            'BLOCO PRINCIPAL #################################################################################################################################

            'BUSCA OS DADOS DA FORMA DE PAGAMENTO ##################################################################################################
            st_Status.Text = "Buscando Dados da Forma de Pagamento Selecionada..."
            Application.DoEvents()

            Dim Rs_SQL_01 As New ADODB.Recordset
            With Rs_SQL_01
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Each detail record of the payment form becomes one installment; its Dias field
                ' is the offset from emission and its Percentual field is written as the Parcela
                ' number.
                sSQL_01 = "Select * From Cadastro_Formas_Pagamento_Detalhamento Where (Codigo_Forma_Pagamento = " & CLng(ed_FrPagto.Text) & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_SQL_01, sSQL_01)
                sSQL_01 = String.Empty
                Dim Vl_Percent_Parcela As Double = 0
                Dim Vl_Percent_Parcela_Resto As Double = 0
                Dim Dias_Diferenca As Double = 0
                If .RecordCount > 0 Then
                    ' With a single installment these amounts stay in the split; with several they
                    ' are removed here and added back to Parcela 1 after the loop.
                    If .RecordCount > 1 Then
                        If Complemento = True And Dados_Cabecalho.Vl_IPI.Text > 0 Then
                            Vl_Total = Vl_Total - Dados_Cabecalho.Vl_IPI.Text
                        End If
                        If Ipi_Incluso = True And Dados_Cabecalho.Vl_ICMS_ST.Text > 0 Then
                            Vl_Total = Vl_Total - Dados_Cabecalho.Vl_ICMS_ST.Text
                        End If

                        If Fl_Calcula_Frete = True And Dados_Cabecalho.Vl_Frete.Text > 0 Then
                            Vl_Total = Vl_Total - Dados_Cabecalho.Vl_Frete.Text
                        End If
                    End If


                    ' A total that ends at zero or below leaves the installment value at 0, which
                    ' leads to the "total zero" message instead of any insert.
                    If Vl_Total > 0 Then
                        Vl_Percent_Parcela = Format(Vl_Total / Rs_SQL_01.RecordCount, "0.000")

                        ' Truncates, not rounds, to two decimals by cutting the text two
                        ' characters after the comma, so it depends on a comma decimal separator;
                        ' 100 over 3 gives "33,333" and then 33.33.
                        Vl_Percent_Parcela = Strings.Left(Format(Vl_Percent_Parcela, "0.000"), InStr(1, Format(Vl_Percent_Parcela, "0.000"), ",") + 2)
                        ' The remainder is turned into whole cents: 100 - 3 * 33.33 = 0.01 becomes
                        ' 1, meaning one installment gets an extra cent.
                        Vl_Percent_Parcela_Resto = Format(Vl_Total - (Vl_Percent_Parcela * Rs_SQL_01.RecordCount), "0.000")
                        Vl_Percent_Parcela_Resto = Int(Vl_Percent_Parcela_Resto * 100)
                    End If

                    ' In this mode the user chooses what percentage of the total the first
                    ' installment takes, and the rest is split at the record whose Percentual is
                    ' 2.
                    If Parcelas = True Then

                        Pc_Juros_Mora = InputBox("Deseja somar quantos porcentos de Juros Mora ao Valor Total das Parcelas?", "Informe o Percentual a ser Somado ao Valor Total...")

                        If Not IsNumeric(Pc_Juros_Mora) Then
                            Dim bResp As MsgBoxResult = MsgBox("Valor Inválido...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        Else
                            Pc_Juros_Mora = Format(CDbl(Pc_Juros_Mora), "0.00")
                            ' For example, a 1000 total with 10 entered gives a first installment
                            ' of 100.00 and no cent remainder.
                            Vl_Percent_Parcela = Vl_Total * (Format(CDbl(Pc_Juros_Mora), "0.00") / 100)
                            Vl_Percent_Parcela = Format(Vl_Percent_Parcela, "0.00")
                            Vl_Percent_Parcela_Resto = 0
                        End If
                    End If

                    If Vl_Percent_Parcela > 0 Then
                        ' Only the day part of the customer's best date is kept; the two calls
                        ' below receive it along with the payment form or convênio code.
                        Dim Melhor_Dia As String = Format(Calcula_Melhor_Dia(ed_Cliente.Text), "dd")

                        If X_Validar_Melhor_Forma_Pagamento Then
                            Calcula_Melhor_Dia_Forma_Pagamento(Dados_Cabecalho.Cod_Forma_Pagamento.Text, Melhor_Dia)
                        End If
                        If IsNumeric(Dados_Cabecalho.Cd_Convenio.Text) Then
                            Calcula_Melhor_Dia_Convenio(Dados_Cabecalho.Cd_Convenio.Text, Melhor_Dia, "")
                        End If

                        ' Dias_Diferenca is the cent adjustment added to each installment, not a
                        ' day count, and it keeps its previous value when the remainder is zero.
                        Do While Not .EOF

                            If Parcelas = True Then
                                ' At installment 2 the amount already given to installment 1 is
                                ' removed and the rest is split over the remaining records, e.g.
                                ' 900 over 2 gives 450.00.
                                If .Fields("Percentual").Value = 2 Then
                                    If Vl_Total > 0 Then
                                        Vl_Total = Vl_Total - Vl_Percent_Parcela
                                        Vl_Percent_Parcela = Format(Vl_Total / (Rs_SQL_01.RecordCount - 1), "0.000")

                                        Vl_Percent_Parcela = Strings.Left(Format(Vl_Percent_Parcela, "0.000"), InStr(1, Format(Vl_Percent_Parcela, "0.000"), ",") + 2)
                                        Vl_Percent_Parcela_Resto = Format(Vl_Total - (Vl_Percent_Parcela * (Rs_SQL_01.RecordCount - 1)), "0.000")
                                        Vl_Percent_Parcela_Resto = Int(Vl_Percent_Parcela_Resto * 100)
                                    End If
                                End If
                            End If

                            ' Distributes remainder cents by record position: with a remainder of
                            ' 2, positions 1 and 2 get +0.01 and the rest get nothing; a negative
                            ' remainder takes cents away the same way.
                            If Vl_Percent_Parcela_Resto > 0 Then
                                If Vl_Percent_Parcela_Resto >= .AbsolutePosition Then
                                    Dias_Diferenca = 0.01
                                Else
                                    Dias_Diferenca = 0
                                End If
                            ElseIf Vl_Percent_Parcela_Resto < 0 Then
                                If Vl_Percent_Parcela_Resto * -1 >= .AbsolutePosition Then
                                    Dias_Diferenca = -0.01
                                Else
                                    Dias_Diferenca = 0
                                End If
                            End If

                            ' For installment 2 in the percentage mode, the whole leftover of the
                            ' second split replaces the cent adjustment, so that installment
                            ' absorbs it.
                            If Parcelas = True Then
                                If .Fields("Percentual").Value = 2 Then
                                    If Vl_Total >= Vl_Percent_Parcela * (Rs_SQL_01.RecordCount - 1) Then
                                        Dias_Diferenca = Format(Vl_Total - (Vl_Percent_Parcela * (Rs_SQL_01.RecordCount - 1)), "0.000")
                                    End If
                                End If
                            End If

                            ' A best day that is not numeric skips the insert for every record, so
                            ' no titles are written at all.
                            If IsNumeric(Melhor_Dia) Then
                                Dim Ds_Vencimento As String = ""
                                Dim Dia_Vencimento As String = ""
                                Dim Mes_Vencimento As String = ""
                                Dim Ano_Vencimento As String = ""
                                Dim Dt_Lct As Date
                                Dim Dias_No_Mes As String = ""
                                If CDbl(Melhor_Dia) > 0 Then
                                    ' The due month and year come from emission plus the record's
                                    ' Dias; only the day is replaced by the best day.
                                    Dt_Lct = CDate(Me.Dados_Cabecalho.Dt_Emissao.Text)
                                    Ds_Vencimento = Dt_Lct.AddDays(CDbl(.Fields("Dias").Value))

                                    'CHAMADO 89745
                                    Dia_Vencimento = Melhor_Dia

                                    Mes_Vencimento = DatePart(DateInterval.Month, CDate(Ds_Vencimento))
                                    Ano_Vencimento = DatePart(DateInterval.Year, CDate(Ds_Vencimento))
                                    Dias_No_Mes = DateTime.DaysInMonth(CInt(Ano_Vencimento), CInt(Mes_Vencimento))

                                    ' Clamps the day to the month's length: emission on January 10
                                    ' with 30 days lands in February, and a best day of 31 becomes
                                    ' 28 in a non-leap year.
                                    If Dia_Vencimento > Dias_No_Mes Then
                                        Dia_Vencimento = Dias_No_Mes
                                    End If

                                    ' The date is rebuilt as day/month/year text and read back
                                    ' with CDate, so it expects a day-first culture.
                                    Ds_Vencimento = Dia_Vencimento + "/" + Mes_Vencimento + "/" + Ano_Vencimento
                                    ' With a numeric currency code and a positive quotation, the
                                    ' value divided by the quotation is also stored in
                                    ' Vl_Titulo_US$; commas are replaced by dots so the SQL
                                    ' literal parses.
                                    If IsNumeric(Me.Dados_Cabecalho.Cod_Moeda.Text) And Me.Dados_Cabecalho.Vl_Cotacao.Text > 0 Then
                                        CnBanco.Execute("INSERT INTO Contas_Receber(Cod_Lancamento, Cod_Usuario, Cod_Usuario_Alteracao, Cod_Carteira, Parcela, Dt_Pagamento, Dt_Vencimento, Vl_Titulo, Vl_Titulo_US$)Values(" & CLng(ed_Lancamento.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(Me.Dados_Cabecalho.Cod_Carteira.Text) & "," & .Fields("Percentual").Value & ",'" & Format(Busca_DataHora_Servidor(4), "MM/dd/yyyy HH:mm:ss") & "','" & Format(CDate(Ds_Vencimento), "MM/dd/yyyy") & "'," & Replace(Vl_Percent_Parcela + Dias_Diferenca + Pc_Juros, ",", ".") & "," & Replace((Vl_Percent_Parcela + Dias_Diferenca + Pc_Juros) / Me.Dados_Cabecalho.Vl_Cotacao.Text, ",", ".") & ")")
                                    Else
                                        Dim Rs_Contas_Receber As ADODB.Recordset = CnBanco.Execute("INSERT INTO Contas_Receber(Cod_Lancamento, Cod_Usuario, Cod_Usuario_Alteracao, Cod_Carteira, Parcela, Dt_Pagamento, Dt_Vencimento, Vl_Titulo)Values(" & CLng(ed_Lancamento.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(Me.Dados_Cabecalho.Cod_Carteira.Text) & "," & .Fields("Percentual").Value & ",'" & Format(Busca_DataHora_Servidor(4), "MM/dd/yyyy HH:mm:ss") & "','" & Format(CDate(Ds_Vencimento), "MM/dd/yyyy") & "'," & Replace(Vl_Percent_Parcela + Dias_Diferenca + Pc_Juros, ",", ".") & ")")
                                    End If
                                Else

                                    ' A best day of zero keeps the plain emission plus Dias due
                                    ' date, with the same currency choice as above.
                                    If IsNumeric(Me.Dados_Cabecalho.Cod_Moeda.Text) And Me.Dados_Cabecalho.Vl_Cotacao.Text > 0 Then
                                        CnBanco.Execute("INSERT INTO Contas_Receber(Cod_Lancamento, Cod_Usuario, Cod_Usuario_Alteracao, Cod_Carteira, Parcela, Dt_Pagamento, Dt_Vencimento, Vl_Titulo, Vl_Titulo_US$)Values(" & CLng(ed_Lancamento.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(Me.Dados_Cabecalho.Cod_Carteira.Text) & "," & .Fields("Percentual").Value & ",'" & Format(Busca_DataHora_Servidor(4), "MM/dd/yyyy HH:mm:ss") & "','" & Format(CDate(Me.Dados_Cabecalho.Dt_Emissao.Text).AddDays(.Fields("Dias").Value), "MM/dd/yyyy") & "'," & Replace(Vl_Percent_Parcela + Dias_Diferenca + Pc_Juros, ",", ".") & "," & Replace((Vl_Percent_Parcela + Dias_Diferenca + Pc_Juros) / Me.Dados_Cabecalho.Vl_Cotacao.Text, ",", ".") & ")")
                                    Else
                                        Dim Rs_Contas_Receber As ADODB.Recordset = CnBanco.Execute("INSERT INTO Contas_Receber(Cod_Lancamento, Cod_Usuario, Cod_Usuario_Alteracao, Cod_Carteira, Parcela, Dt_Pagamento, Dt_Vencimento, Vl_Titulo)Values(" & CLng(ed_Lancamento.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(Me.Dados_Cabecalho.Cod_Carteira.Text) & "," & .Fields("Percentual").Value & ",'" & Format(Busca_DataHora_Servidor(4), "MM/dd/yyyy HH:mm:ss") & "','" & Format(CDate(Me.Dados_Cabecalho.Dt_Emissao.Text).AddDays(.Fields("Dias").Value), "MM/dd/yyyy") & "'," & Replace(Vl_Percent_Parcela + Dias_Diferenca + Pc_Juros, ",", ".") & ")")
                                    End If
                                End If

                            End If
                            .MoveNext()
                        Loop

                        ' Adds back the amounts removed before the split, each to the row with
                        ' Parcela = 1 of this release, matching the conditions used at the
                        ' deduction.
                        If .RecordCount > 1 Then
                            If Complemento = True And Dados_Cabecalho.Vl_IPI.Text > 0 Then
                                My.Forms.frm_Principal.st_Status.Text = "Somando o Valor do IPI à Primeira Parcela..."
                                Application.DoEvents()
                                Dim Rs_Atualiza As ADODB.Recordset = CnBanco.Execute("UPDATE Contas_Receber SET Vl_Titulo = Vl_Titulo + " & Replace(CDbl(Dados_Cabecalho.Vl_IPI.Text), ",", ".") & " WHERE Cod_Lancamento = " & CLng(ed_Lancamento.Text) & " AND Parcela = 1")
                            End If
                            If Ipi_Incluso = True And Dados_Cabecalho.Vl_ICMS_ST.Text > 0 Then
                                My.Forms.frm_Principal.st_Status.Text = "Somando o Valor do ICMS ST à Primeira Parcela..."
                                Application.DoEvents()
                                Dim Rs_Atualiza As ADODB.Recordset = CnBanco.Execute("UPDATE Contas_Receber SET Vl_Titulo = Vl_Titulo + " & Replace(CDbl(Dados_Cabecalho.Vl_ICMS_ST.Text), ",", ".") & " WHERE Cod_Lancamento = " & CLng(ed_Lancamento.Text) & " AND Parcela = 1")
                            End If
                            If Fl_Calcula_Frete = True And Dados_Cabecalho.Vl_Frete.Text > 0 Then
                                My.Forms.frm_Principal.st_Status.Text = "Somando o Valor do Frete à Primeira Parcela..."
                                Application.DoEvents()
                                Dim Rs_Atualiza As ADODB.Recordset = CnBanco.Execute("UPDATE Contas_Receber SET Vl_Titulo = Vl_Titulo + " & Replace(CDbl(Dados_Cabecalho.Vl_Frete.Text), ",", ".") & " WHERE Cod_Lancamento = " & CLng(ed_Lancamento.Text) & " AND Parcela = 1")
                            End If
                        End If
                    Else
                        ' Reached when the per-installment value is zero or below, so no rows are
                        ' inserted.
                        Dim bResp As MsgBoxResult = MsgBox("Total de Parcelas igual a ZERO. Gravação Cancelada...", MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                    Vl_Percent_Parcela = 0
                    Vl_Percent_Parcela_Resto = 0
                    Dias_Diferenca = 0
                End If
                ' Runs whenever the payment form has detail records, even if nothing was inserted,
                ' so the totals reflect the current table contents.
                Carrega_Totais_Parcelas()
                .Close()
                Rs_SQL_01 = Nothing
            End With
            st_Status.Text = "Pronto..."
        Catch EX As Exception
            ' Any conversion, query or insert failure ends the sub here, reported with the method
            ' name and form name.
            Call Trata_Erros(EX.Message + " - Origem: " + MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
