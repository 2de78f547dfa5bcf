' Generates the stored installments of a quote from a payment form when the generate button is
' clicked. The handler reads the payment-form header row for the code typed in ed_FrPagto and may
' add a percentage surcharge to the total taken from the form named by frm_Chamou_Parcelas. It
' then walks that payment form's detail rows and inserts one Orcamentos_Parcelas row per detail
' row, with an amount and a due date. Afterwards it refreshes totals through
' Carrega_Totais_Parcelas. If any stored installment is below Vl_Minimo_Parcela, it deletes all of
' the quote's installments and refreshes again.
Imports ADODB

Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exceptions thrown anywhere in the body, including failed CDbl or CDate conversions of form
    ''' text, are caught at the end and passed to Trata_Erros with this method's name.
    ''' </summary>
    Private Sub btn_GerarParcelas_Click(sender As Object, e As EventArgs) Handles btn_GerarParcelas.Click
        'Grava as Parcelas no banco

        Try
            ' Rows already in the grid are taken to mean that installments exist, so a second
            ' click leaves without inserting another set.
            If dgv_Detalhamento.RowCount > 0 Then
                Exit Sub
            End If
            ' ed_FrPagto.Text is placed unquoted into both SQL filters as a number, so non-numeric
            ' text stops the method before any query.
            If Not IsNumeric(ed_FrPagto.Text) Then Exit Sub

            Dim Vl_Orcamento As Double
            Dim Vl_Diferenca As Double, Tx_PrimParcela As String
            Dim mRsParceiro As ADODB.Recordset, mRsParcelas As ADODB.Recordset, mQT_Parcelas As String, mNrParcelas As String, mParc As String
            Dim Vl_Antecipado As Double, Vl_PrimParcela As String, Tx_Adiantamento As Double
            Dim blnFirstLoop As Boolean, blnPosUm As Boolean, blnJurosEmbutido As Boolean


            ' The total comes from whichever calling form frm_Chamou_Parcelas names. If it matches
            ' neither value, Vl_Orcamento stays 0 and the zero-total check below exits.
            If frm_Chamou_Parcelas = "P_Orcamentos_Caixa" Then
                Vl_Orcamento = CDbl(frm_Orcamentos.ed_VlTotal.Text)
            End If

            If frm_Chamou_Parcelas = "P_Orcamentos_Balcao" Then
                Vl_Orcamento = CDbl(frm_Orcamentos_Balcao.ed_VlTotalNF.Text)
            End If

            mNrParcelas = ""
            Vl_PrimParcela = ""
            Tx_PrimParcela = ""
            blnFirstLoop = True
            blnPosUm = False
            blnJurosEmbutido = False
            frm_Principal.st_Status.Text = "Lendo Tabela de Orçamentos(Parcelas) ..."
            Application.DoEvents()
            ' The first recordset only reads the payment-form header flags and rates and is closed
            ' before any installment work starts.
            mRsParcelas = New ADODB.Recordset

            mQT_Parcelas = ""
            With mRsParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                mQT_Parcelas = "Select * From Orcamentos_Formas_Pagto " &
                               "Where Numero_Fpg = " & ed_FrPagto.Text & ""
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, mRsParcelas, mQT_Parcelas)
                mQT_Parcelas = String.Empty
                Try
                If .RecordCount > 0 Then
                    ' These header values are kept as strings or flags and are only checked with
                    ' IsNumeric after the recordset is closed.
                    Vl_PrimParcela = .Fields("Tx_PrimParcela").Value
                    Tx_PrimParcela = .Fields("Tx_Antecipado").Value
                    blnPosUm = .Fields("CH_PosUm").Value
                    blnJurosEmbutido = .Fields("CH_JurosEmbutido").Value
                    blnFirstLoop = .Fields("").Value
                End If
                Finally
                ' Finally closes the header recordset even when a field read throws; the exception
                ' still reaches the outer Catch.
                .Close()
                End Try
            End With
            mRsParcelas = Nothing

            ' Missing header values default to "0", so the later percentage comparison and the sum
            ' in each insert do not fail on non-numeric text.
            If Not IsNumeric(Vl_PrimParcela) Then Vl_PrimParcela = "0"
            If Not IsNumeric(Tx_PrimParcela) Then Tx_PrimParcela = "0"

            If Vl_Orcamento = 0 Then
                MsgBox("Total da parcela zerado! Verifique!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' Tx_PrimParcela is applied as a percentage. For example, a total of 1000 with 5
            ' becomes 1050. When blnJurosEmbutido is set, the surcharge is applied later inside
            ' the loop, and only to the remaining balance.
            If Tx_PrimParcela > 0 Then
                If blnJurosEmbutido = False Then
                    Vl_Orcamento = Vl_Orcamento + ((Vl_Orcamento * Tx_PrimParcela) / 100)
                End If
            End If

            st_Status.Text = "Preparando para Inserir Parcelas ..."
            Application.DoEvents()
            mRsParceiro = New ADODB.Recordset

            With mRsParceiro
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Each detail row of the payment form produces one installment. Its Seq_Parcela,
                ' QT_Dias and CH_Base fields drive the insert and the rebalancing in the loop.
                mQT_Parcelas = "Select * From Orcamentos_Fpag_Detalhe " &
                               "Where Numero_Fpg = " & ed_FrPagto.Text & ""

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, mRsParceiro, mQT_Parcelas)
                mQT_Parcelas = String.Empty
                If .RecordCount > 0 Then 'Verifua se a Forma de Pagto informada esta no loop principal
                    If Vl_Orcamento > 0 Then
                        ' This is an even split over the detail rows: a total of 1000 over 3 rows
                        ' gives 333.33. The next line keeps the text up to two digits after the
                        ' decimal comma.
                        Vl_Diferenca = CDbl(Format(Vl_Orcamento / .RecordCount, "#,##0.00"))
                        Vl_Diferenca = Microsoft.VisualBasic.Left(Vl_Diferenca, InStr(1, Format(Vl_Diferenca, "#,##0.00"), ",") + 2) 'Tratar quando não for dois digitos
                        ' The leftover after the even split is converted to whole cents. For
                        ' example, 1000 - 333.33 × 3 = 0.01, and Int(0.01 × 100) = 1. That count
                        ' of cents is spread over the first rows in the loop.
                        Tx_Adiantamento = CDbl(Format(Vl_Orcamento - (Vl_Diferenca * .RecordCount), "#,##0.00"))
                        Tx_Adiantamento = Int(Tx_Adiantamento * 100) 'Arredonda para 2 casas
                    End If

                    'Adiantamentos
                    If blnPosUm Then
                        ' With CH_PosUm set, the number entered is a percentage of the total and
                        ' becomes the first amount. For example, 30 with a total of 1000 gives
                        ' Vl_Diferenca = 300.
                        mNrParcelas = InputBox("Informe o número de parcelas antecipadas  ...", "calviFen - Verificação", "")
                        If Not IsNumeric(mNrParcelas) Then
                            MsgBox("Valor invalido! Verifique!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        Else
                            mNrParcelas = Format(CDbl(mNrParcelas), "#,##0.00")
                            Vl_Diferenca = Vl_Orcamento * (Format(CDbl(mNrParcelas), "#,##0.00") / 100)
                            Vl_Diferenca = Format(Vl_Diferenca, "#,##0.00")
                        End If
                    ElseIf blnJurosEmbutido Then
                        ' For forms with embedded interest, the number entered is used directly as
                        ' the first amount, and Tx_Adiantamento is cleared so that no cents from
                        ' the even split are redistributed.
                        mNrParcelas = InputBox("Informe o total de dias de Tolerância, para quitação do projeto " & vbCrLf & "sem os Juros da Primeira Parcela ...", "calviFen - Verificação", "")
                        ' Any non-numeric entry ends the method before any installment is
                        ' inserted.
                        If Not IsNumeric(mNrParcelas) Then
                            MsgBox("Valor invalido! O sistema se responsabiliza pelos cálculos. Prosseguir? ", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        Else
                            Vl_Diferenca = CDbl(mNrParcelas)
                            Vl_Diferenca = Format(Vl_Diferenca, "#,##0.00")
                            Tx_Adiantamento = 0
                        End If
                    End If

                    ' Installments are inserted only when the per-row amount is positive;
                    ' otherwise the critical message box below is shown and nothing is written.
                    If Vl_Diferenca > 0 Then
                        ' The value from Calcula_Melhor_Dia for the client is formatted with
                        ' leading zeros and used below as the day of month of each due date.
                        Dim Nr_Parcela As String = Format(Calcula_Melhor_Dia(ed_Cliente.Text), "##000")
                        ' mParc holds the header's first-installment value so that it can be
                        ' restored on every row whose CH_Base is not 1.
                        mParc = Vl_PrimParcela

                        Do While Not .EOF
                            ' This inner loop runs at most once, because of the Exit Do, and only
                            ' when blnFirstLoop is False. It works as an If: rows with CH_Base = 1
                            ' get no extra amount, and other rows get mParc.
                            Do While Not blnFirstLoop
                                If mRsParceiro.Fields("CH_Base").Value = 1 Then
                                    Vl_PrimParcela = 0
                                Else
                                    Vl_PrimParcela = mParc
                                End If
                                Exit Do
                            Loop

                            'Se os Vencimentos Forem Posteriores deduz a diferença da última
                            If blnPosUm Then
                                ' On a row with CH_Base = 2, the amount already fixed is taken off
                                ' the total and the rest is split over RecordCount - 1 rows. For
                                ' example, 1000 with 300 first over 4 rows gives 700 / 3 = 233.33,
                                ' with 1 cent left over. The new values apply from this row on.
                                If mRsParceiro.Fields("CH_Base").Value = 2 Then
                                    If Vl_Orcamento > 0 AndAlso .RecordCount > 1 Then
                                        Vl_Orcamento = Vl_Orcamento - Vl_Diferenca
                                        Vl_Diferenca = Format(Vl_Orcamento / (.RecordCount - 1), "#,##0.00")
                                        Vl_Diferenca = Microsoft.VisualBasic.Left(Vl_Diferenca, InStr(1, Format(Vl_Diferenca, "#,##0.00"), ",") + 2) 'Tratar quando não for dois digitos
                                        Tx_Adiantamento = CDbl(Format(Vl_Orcamento - (Vl_Diferenca * (.RecordCount - 1)), "#,##0.00"))
                                        Tx_Adiantamento = Int(Tx_Adiantamento * 100) 'Arredonda para 2 casas
                                    End If
                                End If
                            ElseIf blnJurosEmbutido Then
                                If mRsParceiro.Fields("CH_Base").Value = 2 Then
                                    If Vl_Orcamento > 0 AndAlso .RecordCount > 1 Then
                                        Vl_Orcamento = Vl_Orcamento - Vl_Diferenca
                                        ' The surcharge percentage is applied again to the reduced
                                        ' balance before the split. For example, 1000 - 10 = 990,
                                        ' which at 5 becomes 1039.5, and that is then divided over
                                        ' the remaining rows.
                                        If Tx_PrimParcela > 0 Then
                                            Vl_Orcamento = Vl_Orcamento + ((Vl_Orcamento * Tx_PrimParcela) / 100)
                                        End If
                                        Vl_Diferenca = Format(Vl_Orcamento / (.RecordCount - 1), "#,##0.00")
                                        Vl_Diferenca = Microsoft.VisualBasic.Left(Vl_Diferenca, InStr(1, Format(Vl_Diferenca, "#,##0.00"), ",") + 2) 'Tratar quando não for dois digitos
                                        Tx_Adiantamento = CDbl(Format(Vl_Orcamento - (Vl_Diferenca * (.RecordCount - 1)), "#,##0.00"))
                                        Tx_Adiantamento = Int(Tx_Adiantamento * 100) 'Arredonda para 2 casas
                                    End If
                                End If
                            End If

                            ' AbsolutePosition is 1-based, so rows up to the leftover cent count
                            ' get one extra cent, or one cent less when the leftover is negative.
                            ' For example, 1000 over 3 rows gives 333.34, 333.33 and 333.33, which
                            ' sum back to 1000.
                            If Tx_Adiantamento > 0 Then
                                If Tx_Adiantamento >= mRsParceiro.AbsolutePosition Then
                                    Vl_Antecipado = 0.01
                                Else
                                    Vl_Antecipado = 0
                                End If
                            ElseIf Tx_Adiantamento < 0 Then
                                If Tx_Adiantamento * -1 >= mRsParceiro.AbsolutePosition Then
                                    Vl_Antecipado = -0.01
                                Else
                                    Vl_Antecipado = 0
                                End If
                            End If

                            ' With blnFirstLoop False, no cent adjustment is added to any row.
                            If Not blnFirstLoop Then
                                Vl_Antecipado = 0
                            End If

                            ' A positive day from Calcula_Melhor_Dia replaces the day of the
                            ' emission date plus QT_Dias. The day is clamped to the month's
                            ' length, so day 31 in a 30-day month becomes 30.
                            If IsNumeric(Nr_Parcela) Then
                                If CDbl(Nr_Parcela) > 0 Then
                                    Dim mEmiss As String = ""
                                    Select Case frm_Chamou_Parcelas
                                        Case "P_Orcamentos_Caixa"
                                            mEmiss = CDate(frm_Orcamentos.txt_DtEmissao.Text).AddDays(mRsParceiro.Fields("QT_Dias").Value)
                                        Case "P_Orcamentos_Balcao"
                                            mEmiss = CDate(frm_Orcamentos_Balcao.txt_DtEmissao.Text).AddDays(mRsParceiro.Fields("QT_Dias").Value)
                                    End Select
                                    Dim mDia_Venc As String = Nr_Parcela
                                    Dim mMes_Venc As String = DatePart(DateInterval.Month, CDate(mEmiss))
                                    Dim mAno_Venc As String = DatePart(DateInterval.Year, CDate(mEmiss))
                                    Dim mUlt_Dia As String = Date.DaysInMonth(mAno_Venc, mMes_Venc)
                                    If CDbl(mDia_Venc) > CDbl(mUlt_Dia) Then
                                        mDia_Venc = mUlt_Dia
                                    End If
                                    ' The date is rebuilt as day/month/year text and read back
                                    ' with CDate, so it depends on the current culture using that
                                    ' order.
                                    mEmiss = mDia_Venc & "/" & mMes_Venc & "/" & mAno_Venc

                                    ' The inserted amount is the split value plus the cent
                                    ' adjustment plus the first-installment extra. Commas are
                                    ' replaced with dots so that SQL receives a decimal point.
                                    CnBanco.Execute("Insert Into Orcamentos_Parcelas (Numero_Orc, Item_Fpg, Seq_Parcela, " _
                                        & "Dt_Vencimento, Vl_Parcela, Codigo_Usuario, Codigo_UsuarioAlt, Statsu_Parc, DT_Atualizacao) " _
                                        & "Values (" & CLng(ed_Orcamento.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " _
                                        & mRsParceiro.Fields("Seq_Parcela").Value & ", " _
                                        & "'" & Format(Busca_DataHora_Servidor(4).AddDays(mRsParceiro.Fields("QT_Dias").Value), DB_DATE) & "', " _
                                        & "'" & Format(CDate(mEmiss), PT_DATE) & "', " _
                                        & "'" & (Replace((Vl_Diferenca + Vl_Antecipado + Vl_PrimParcela), ",", ".", , -1)) & "', " _
                                        & "Null)")
                                Else
                                    ' A zero day keeps the emission date plus QT_Dias unchanged.
                                    ' The emission date comes from the calling form named by
                                    ' frm_Chamou_Parcelas.
                                    Select Case frm_Chamou_Parcelas
                                        Case "P_Orcamentos_Caixa"
                                            CnBanco.Execute("Insert Into Orcamentos_Parcelas (Numero_Orc, Item_Fpg, Seq_Parcela, " _
                                                & "Dt_Vencimento, Vl_Parcela, Codigo_Usuario, Codigo_UsuarioAlt, Statsu_Parc, DT_Atualizacao) " _
                                                & "Values (" & CLng(ed_Orcamento.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " _
                                                & mRsParceiro.Fields("Seq_Parcela").Value & ", " _
                                                & "'" & Format(Busca_DataHora_Servidor(4).AddDays(mRsParceiro.Fields("QT_Dias").Value), DB_DATE) & "', " _
                                                & "'" & Format(CDate(frm_Orcamentos.txt_DtEmissao.Text).AddDays(mRsParceiro.Fields("QT_Dias").Value), PT_DATE) & "', " _
                                                & "'" & (Replace((Vl_Diferenca + Vl_Antecipado + Vl_PrimParcela), ",", ".", , -1)) & "', " _
                                                & "Null)")
                                        Case "P_Orcamentos_Balcao"
                                            CnBanco.Execute("Insert Into Orcamentos_Parcelas (Numero_Orc, Item_Fpg, Seq_Parcela, " _
                                                & "Dt_Vencimento, Vl_Parcela, Codigo_Usuario, Codigo_UsuarioAlt, Statsu_Parc, DT_Atualizacao) " _
                                                & "Values (" & CLng(ed_Orcamento.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " _
                                                & mRsParceiro.Fields("Seq_Parcela").Value & ", " _
                                                & "'" & Format(Busca_DataHora_Servidor(4).AddDays(mRsParceiro.Fields("QT_Dias").Value), DB_DATE) & "', " _
                                                & "'" & Format(CDate(frm_Orcamentos_Balcao.txt_DtEmissao.Text).AddDays(mRsParceiro.Fields("QT_Dias").Value), PT_DATE) & "', " _
                                                & "'" & (Replace((Vl_Diferenca + Vl_Antecipado + Vl_PrimParcela), ",", ".", , -1)) & "', " _
                                                & "Null)")
                                    End Select
                                End If
                            Else

                                ' A non-numeric day is handled in the same way: the due date is
                                ' the calling form's emission date plus QT_Dias.
                                Select Case frm_Chamou_Parcelas
                                    Case "P_Orcamentos_Caixa"
                                        CnBanco.Execute("Insert Into Orcamentos_Parcelas (Numero_Orc, Item_Fpg, Seq_Parcela, " _
                                            & "Dt_Vencimento, Vl_Parcela, Codigo_Usuario, Codigo_UsuarioAlt, Statsu_Parc, DT_Atualizacao) " _
                                            & "Values (" & CLng(ed_Orcamento.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " _
                                            & mRsParceiro.Fields("Seq_Parcela").Value & ", " _
                                            & "'" & Format(Busca_DataHora_Servidor(4).AddDays(mRsParceiro.Fields("QT_Dias").Value), DB_DATE) & "', " _
                                            & "'" & Format(CDate(frm_Orcamentos.txt_DtEmissao.Text).AddDays(mRsParceiro.Fields("QT_Dias").Value), PT_DATE) & "', " _
                                            & "'" & (Replace((Vl_Diferenca + Vl_Antecipado + Vl_PrimParcela), ",", ".", , -1)) & "', " _
                                            & "Null)")
                                    Case "P_Orcamentos_Balcao"
                                        CnBanco.Execute("Insert Into Orcamentos_Parcelas (Numero_Orc, Item_Fpg, Seq_Parcela, " _
                                            & "Dt_Vencimento, Vl_Parcela, Codigo_Usuario, Codigo_UsuarioAlt, Statsu_Parc, DT_Atualizacao) " _
                                            & "Values (" & CLng(ed_Orcamento.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " _
                                            & mRsParceiro.Fields("Seq_Parcela").Value & ", " _
                                            & "'" & Format(Busca_DataHora_Servidor(4).AddDays(mRsParceiro.Fields("QT_Dias").Value), DB_DATE) & "', " _
                                            & "'" & Format(CDate(frm_Orcamentos_Balcao.txt_DtEmissao.Text).AddDays(mRsParceiro.Fields("QT_Dias").Value), PT_DATE) & "', " _
                                            & "'" & (Replace((Vl_Diferenca + Vl_Antecipado + Vl_PrimParcela), ",", ".", , -1)) & "', " _
                                            & "Null)")
                                End Select
                            End If

                            ' MoveNext advances to the next detail row; the outer loop ends at EOF
                            ' after one insert per row.
                            .MoveNext()
                        Loop
                    Else
                        MsgBox("", MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                    ' The split and adjustment values are reset once the detail rows have been
                    ' processed.
                    Vl_Diferenca = 0
                    Tx_Adiantamento = 0
                    Vl_Antecipado = 0
                End If

                ' The totals refresh runs whether or not any rows were inserted, and it happens
                ' before the grid-row check below.
                Call Carrega_Totais_Parcelas()

                ' The detail recordset stays open throughout the loop because each insert reads
                ' its current fields; it is closed only here.
                .Close()
                mRsParceiro = Nothing
            End With
            'Verifica Valores miniomos

            If dgv_Detalhamento.RowCount > 0 Then
                If IsNumeric(Vl_Minimo_Parcela) > 0 Then Vl_Minimo_Parcela = 0
                frm_Principal.st_Status.Text = "Verificando os Valores das Parcelas ..."
                Application.DoEvents()
                ' Counts this quote's stored installments whose amount is below the minimum, with
                ' the decimal comma turned into a dot for SQL. Even a single match causes every
                ' installment of the quote to be deleted.
                If Busca_Count("Orcamentos_Parcelas", "Where Numero_Orc = " & CLng(ed_Orcamento.Text) _
                               & " And Vl_Parcela  < " & Replace(CStr(CDbl(Vl_Minimo_Parcela)), ",", ".", 1, -1, CompareMethod.Binary)) > 0 Then
                    MsgBox("Valor minímo das parcelas não foi obedecido ..." & vbCrLf & "Todas as parcelas estão zeradas, o sistema deletará ... Valor minímo: " & Format(CDbl(Vl_Minimo_Parcela), "#,##0.00"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Limpando tabela de parcelas ..."
                    Application.DoEvents()
                    ' All installments of the quote are removed by Numero_Orc, and the totals are
                    ' reloaded so the screen no longer shows the deleted rows.
                    Call Deleta_RegTabela("Orcamentos_Parcelas", "Numero_Orc", ed_Orcamento.Text)
                    Call Carrega_Totais_Parcelas()
                End If
            End If

            ' The status text is cleared only on a normal finish; the Catch path leaves it as it
            ' was.
            st_Status.Text = ""

        Catch ex As Exception
            Call Trata_Erros(ex.Message & " " & RET_CARR & "Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

End Class
