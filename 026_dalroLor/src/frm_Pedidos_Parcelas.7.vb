' Builds the installment schedule of an order. It reads the order total, tax values and base date
' from the order screen named in the shared string frm_Chamou_Parcelas (FRM_PEDIDOS,
' FRM_PEDIDOS_RAPIDO or FRM_PEDIDOS_BALCAO), and loads the payment form and its condition rows
' from the database. It then splits the total across those rows and inserts one installment row
' per condition. Generation runs only while dgv_Detalhamento is empty and ed_FrPagto holds a
' number. Afterwards Carrega_Totais_Parcelas reloads the grid, and any installment below
' Vl_Minimo_Parcela triggers a delete for the whole order.
Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in three phases. First it adjusts the total: the freight percentage is added, and IPI
    ''' and ICMS substitution are taken out when there are several conditions. Next it computes an
    ''' even share plus a per-row cent correction. Last it walks the condition rows inserting one
    ''' row each, then adds the removed tax amounts back with UPDATE statements. Nothing is
    ''' returned; the results live in the database tables and, after Carrega_Totais_Parcelas, in the
    ''' grid.
    ''' </summary>
    Private Sub Gerar_Parcelas_Normal()
        ' Declared before the Try so the Catch block can still pass them to Fechar_Recordset when
        ' any later step throws.
        Dim rst_FrPagto As ADODB.Recordset = Nothing, rst_FrCond_Pagto As ADODB.Recordset = Nothing
        Try
            Dim VL_Total_Pedido As Double, Vl_Entrada As Double, exc_Seq As Double, Sm_Ult_Parc As Double
            Dim aux_Seq As String, aux_Pc_Entrada As String, aux_Nota As String
            Dim taxa_Frete As String, Taxa_Carteira As String
            Dim Sm_IPI_Frete As Boolean, Sm_ICMS_Subst As Boolean

            ' Rows already in the grid mean installments exist for this order, so they are never
            ' rebuilt or duplicated here.
            If dgv_Detalhamento.RowCount > 0 Then Exit Sub
            ' The payment form number is concatenated into both SELECT statements below, so a
            ' non-numeric value stops the routine before any query runs.
            If IsNumeric(ed_FrPagto.Text) = False Then Exit Sub

            ' At most one of these three tests matches; if frm_Chamou_Parcelas holds any other
            ' text, the total stays at its default of 0 and the zero check below ends the routine
            ' with the message.
            If frm_Chamou_Parcelas = "FRM_PEDIDOS" Then
                VL_Total_Pedido = CDbl(frm_Pedidos.ed_VlTotalNF.Text)
            End If

            If frm_Chamou_Parcelas = "FRM_PEDIDOS_RAPIDO" Then
                VL_Total_Pedido = CDbl(frm_Pedidos_Rapido.ed_VlTotalNF.Text)
            End If

            If frm_Chamou_Parcelas = "FRM_PEDIDOS_BALCAO" Then
                VL_Total_Pedido = CDbl(frm_Pedidos_Balcao.ed_VlTotalNF.Text)
            End If

            ' A zero total cannot be split, so no installment row is written and no database
            ' access takes place.
            If VL_Total_Pedido = 0 Then
                MsgBox("O Pedido está sem Itens. Por favor informe ao seu Administrador.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            aux_Nota = ""

            ' aux_Nota holds the base date text from which due dates are counted. It is the issue
            ' date by default, or the delivery date when X_Parcelas_DtEntrega is set and that
            ' field parses as a date; otherwise it falls back to the issue date.
            Select Case frm_Chamou_Parcelas
                Case "FRM_PEDIDOS"
                    If X_Parcelas_DtEntrega = False Then
                        aux_Nota = frm_Pedidos.txt_DtEmissao.Text 'Seleção por Data de Emissão
                    Else
                        'Seleção por Data de Entrega
                        If IsDate(frm_Pedidos.txt_DtEntrega.Text) Then
                            aux_Nota = frm_Pedidos.txt_DtEntrega.Text
                        Else
                            aux_Nota = frm_Pedidos.txt_DtEmissao.Text
                        End If
                    End If

                Case "FRM_PEDIDOS_RAPIDO"
                    If X_Parcelas_DtEntrega = False Then
                        aux_Nota = frm_Pedidos_Rapido.txt_DtEmissao.Text 'Seleção por Data de Emissão
                    Else
                        'Seleção por Data de Entrega
                        If IsDate(frm_Pedidos_Rapido.txt_DtEntrega.Text) Then
                            aux_Nota = frm_Pedidos_Rapido.txt_DtEntrega.Text
                        Else
                            aux_Nota = frm_Pedidos_Rapido.txt_DtEmissao.Text
                        End If
                    End If

                Case "FRM_PEDIDOS_BALCAO"
                    If X_Parcelas_DtEntrega = False Then
                        aux_Nota = frm_Pedidos_Balcao.txt_DtEmissao.Text 'Seleção por Data de Emissão
                    Else
                        'Seleção por Data de Entrega
                        If IsDate(frm_Pedidos_Balcao.txt_DtEntrega.Text) Then
                            aux_Nota = frm_Pedidos_Balcao.txt_DtEntrega.Text
                        Else
                            aux_Nota = frm_Pedidos_Balcao.txt_DtEmissao.Text
                        End If
                    End If
            End Select

            ' aux_Pc_Entrada is a String, so this stores the text 0; these defaults remain when
            ' the payment form query returns no row.
            aux_Pc_Entrada = 0
            aux_Seq = ""
            taxa_Frete = ""
            Taxa_Carteira = ""
            Sm_IPI_Frete = False
            Sm_ICMS_Subst = False

            frm_Principal.st_Status.Text = "Buscando Forma de Pagamento..."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            rst_FrPagto = New ADODB.Recordset
            Dim Cmd_Txt As String = ""

            With rst_FrPagto
                .ActiveConnection = CnBanco
                ' 3 is the ADO client-side cursor, which makes RecordCount return the real row
                ' count that the checks and divisions below rely on.
                .CursorLocation = 3

                Cmd_Txt = "SELECT * FROM fr_pagto WHERE Sq_fr_pagto = " & ed_FrPagto.Text & " ;"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst_FrPagto, Cmd_Txt)
                Cmd_Txt = String.Empty

                If .RecordCount > 0 Then
                    aux_Seq = .Fields("Sq_fr_pagto").Value
                    taxa_Frete = .Fields("Pc_Taxa_Frete").Value
                    ' The flag that later holds back IPI is read from the If_Taxa_Fixa_Carteira
                    ' column. Taxa_Carteira comes from Pc_Taxa_Carteira and is later evaluated
                    ' with CBool to select the entry-percentage mode.
                    Sm_IPI_Frete = .Fields("If_Taxa_Fixa_Carteira").Value
                    Sm_ICMS_Subst = .Fields("Sm_ICMS_Subst").Value
                    Taxa_Carteira = .Fields("Pc_Taxa_Carteira").Value
                End If

                .Close()
                ' The payment form recordset is released here; only the values copied into the
                ' locals are used from now on.
                rst_FrPagto = Nothing
            End With

            ' Replaces null or empty field values so the later CDbl calls on aux_Seq and
            ' taxa_Frete do not throw.
            If IsNumeric(aux_Seq) = False Then aux_Seq = "0"

            If IsNumeric(taxa_Frete) = False Then taxa_Frete = "0"

            ' The freight percentage is applied to the whole order before splitting. For example,
            ' a total of 1000 with taxa_Frete 5 becomes 1000 + 1000 * 5 / 100 = 1050.
            If CDbl(taxa_Frete) > 0 Then
                VL_Total_Pedido = VL_Total_Pedido + ((VL_Total_Pedido * CDbl(taxa_Frete)) / 100)
            End If

            st_Status.Text = "Buscando Condições de Pagamento..."
            Application.DoEvents()

            rst_FrCond_Pagto = New ADODB.Recordset

            With rst_FrCond_Pagto
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                ' Each row returned becomes one installment. The row count is the divisor for the
                ' even split, and each row supplies Dias_Lista_Pagto, Tp_Tempo_Lista and
                ' Sq_nf_pedido_fr_pagto to the loop.
                Cmd_Txt = "SELECT * FROM fr_cond_pagto WHERE Sq_fr_pagto = " & ed_FrPagto.Text & " ;"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rst_FrCond_Pagto, Cmd_Txt)
                Cmd_Txt = String.Empty

                ' With no condition rows nothing is split or inserted and no message is shown, but
                ' the grid totals are still reloaded below.
                If .RecordCount > 0 Then

                    Select Case frm_Chamou_Parcelas
                        Case "FRM_PEDIDOS"

                            ' IPI is held out of the split only when there is more than one
                            ' installment, and the same amount is added back after the loop by an
                            ' UPDATE. For example, a total of 1100 with IPI 100 and two rows gives
                            ' 1000 / 2 = 500 per row before that UPDATE.
                            If .RecordCount > 1 Then

                                If Sm_IPI_Frete = True And CDbl(frm_Pedidos.ed_VlIPI.Text) > 0 Then

                                    VL_Total_Pedido = VL_Total_Pedido - CDbl(frm_Pedidos.ed_VlIPI.Text)

                                End If

                            End If

                        Case "FRM_PEDIDOS_RAPIDO"

                            If .RecordCount > 1 Then

                                If Sm_IPI_Frete = True And CDbl(frm_Pedidos_Rapido.ed_VlIPI.Text) > 0 Then

                                    VL_Total_Pedido = VL_Total_Pedido - CDbl(frm_Pedidos_Rapido.ed_VlIPI.Text)

                                End If

                            End If

                        Case "FRM_PEDIDOS_BALCAO"

                            If .RecordCount > 1 Then

                                If Sm_IPI_Frete = True And CDbl(frm_Pedidos_Balcao.ed_VlIPI.Text) > 0 Then

                                    VL_Total_Pedido = VL_Total_Pedido - CDbl(frm_Pedidos_Balcao.ed_VlIPI.Text)

                                End If

                            End If

                    End Select

                    ' ICMS substitution follows the same rule as IPI for the first two screens.
                    ' The counter screen has no branch here, so its total keeps that amount and it
                    ' is divided along with the rest.
                    Select Case frm_Chamou_Parcelas
                        Case "FRM_PEDIDOS"

                            If .RecordCount > 1 Then

                                If Sm_ICMS_Subst = True And CDbl(frm_Pedidos.ed_VlICMS_Subst.Text) > 0 Then

                                    VL_Total_Pedido = VL_Total_Pedido - CDbl(frm_Pedidos.ed_VlICMS_Subst.Text)

                                End If

                            End If

                        Case "FRM_PEDIDOS_RAPIDO"

                            If .RecordCount > 1 Then

                                If Sm_ICMS_Subst = True And CDbl(frm_Pedidos_Rapido.ed_VlICMS_Subst.Text) > 0 Then

                                    VL_Total_Pedido = VL_Total_Pedido - CDbl(frm_Pedidos_Rapido.ed_VlICMS_Subst.Text)

                                End If

                            End If

                        Case "FRM_PEDIDOS_BALCAO"

                    End Select

                    ' Skipped when subtracting IPI or ICMS substitution left nothing positive.
                    ' Vl_Entrada then stays 0, and unless the entry-percentage mode sets it, the
                    ' branch further down shows the missing-condition message.
                    If VL_Total_Pedido > 0 Then
                        ' Even share rounded to cents; for example, 100 over 3 rows gives 33.333,
                        ' formatted as 33.33.
                        Vl_Entrada = Format((VL_Total_Pedido / .RecordCount), "0.00")
                        ' Keeps the text of the value up to two digits after the comma, which
                        ' expects a culture whose decimal separator is a comma.
                        Vl_Entrada = Microsoft.VisualBasic.Left(Vl_Entrada, InStr(1, Format(Vl_Entrada, "0.00"), ",") + 2)

                        ' exc_Seq is the rounding remainder, converted to whole cents on the next
                        ' line. For example, 100 - 33.33 * 3 = 0.01 gives 1. With 100.01 over 3
                        ' the share rounds to 33.34, and 100.01 - 100.02 = -0.01 gives -1.
                        exc_Seq = Format((VL_Total_Pedido - (Vl_Entrada * (.RecordCount))), "0.00")

                        exc_Seq = Int(exc_Seq * 100)
                    End If

                    ' In this mode the first share is a percentage of the total typed by the user
                    ' instead of an even split, and the cent correction is cleared.
                    If CBool(Taxa_Carteira) Then

                        ' The prompt asks for a sequential, but the number typed is used below as
                        ' the percentage of the total.
                        aux_Pc_Entrada = InputBox("Informe o SeqPagamento para Alteração do Parcelamento.", "Sequencial do FrPagto", "")

                        If IsNumeric(aux_Pc_Entrada) = False Then

                            MsgBox("Você não informou um Sequencial Válido!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            .Close()
                            ' Cancelling or typing a non-number closes the conditions recordset
                            ' and leaves without inserting rows or reloading totals.
                            Exit Sub

                        End If

                        aux_Pc_Entrada = Format(CDbl(aux_Pc_Entrada), "0.00")

                        ' For example, a total of 1000 with 30 typed gives 1000 * 30 / 100 =
                        ' 300.00 as the installment value.
                        Vl_Entrada = (VL_Total_Pedido * (Format(CDbl(aux_Pc_Entrada), "0.00") / 100))

                        Vl_Entrada = Format(CDbl(Vl_Entrada), "0.00")
                        exc_Seq = 0

                    End If

                    ' Vl_Entrada must be positive for any row to be written; otherwise the Else
                    ' branch reports that no payment condition exists for this payment form.
                    If Vl_Entrada > 0 Then

                        Dim Calc_Vencimento As String

                        ' Preferred due day for the customer, as two-digit text. When it is a
                        ' positive number, each due date is moved to that day within the month its
                        ' offset falls in.
                        Calc_Vencimento = Format(CDbl(Funcoes.Calcula_Melhor_Dia(ed_Cliente.Text)), "00")

                        ' One pass per condition row in recordset order. Each pass inserts exactly
                        ' one installment row, and MoveNext at the end advances to the next.
                        While rst_FrCond_Pagto.EOF = False

                            st_Status.Text = "Montando as Parcelas..."
                            Application.DoEvents()

                            If CBool(Taxa_Carteira) Then

                                ' Each time a row with Tp_Tempo_Lista = 2 is reached in this mode,
                                ' the value in Vl_Entrada is taken off the running total and the
                                ' rest is split over RecordCount - 1 rows. For example, 1000 with
                                ' a 300 entry and three rows leaves 700, giving 350 per row and
                                ' exc_Seq 0.
                                If rst_FrCond_Pagto.Fields("Tp_Tempo_Lista").Value = 2 Then
                                    If VL_Total_Pedido > 0 Then

                                        VL_Total_Pedido = VL_Total_Pedido - Vl_Entrada
                                        Vl_Entrada = Format((VL_Total_Pedido / (rst_FrCond_Pagto.RecordCount - 1)), "0.00")
                                        Vl_Entrada = Microsoft.VisualBasic.Left(Vl_Entrada, InStr(1, Format(Vl_Entrada, "0.00"), ",") + 2)

                                        exc_Seq = Format((VL_Total_Pedido - (Vl_Entrada * (rst_FrCond_Pagto.RecordCount - 1))), "0.00")

                                        exc_Seq = Int(exc_Seq * 100)

                                    End If
                                End If

                            End If

                            ' Spreads the remainder one cent per row, starting from the first.
                            ' AbsolutePosition is 1-based, so with exc_Seq 2, rows 1 and 2 get
                            ' +0.01 and later rows get 0; a negative remainder takes 0.01 off the
                            ' same leading rows. For 100 over 3 rows this gives 33.34, 33.33 and
                            ' 33.33, summing to 100.
                            If exc_Seq > 0 Then
                                If exc_Seq >= rst_FrCond_Pagto.AbsolutePosition Then
                                    Sm_Ult_Parc = 0.01
                                Else
                                    Sm_Ult_Parc = 0
                                End If
                            ElseIf exc_Seq < 0 Then
                                If (exc_Seq * -1) >= rst_FrCond_Pagto.AbsolutePosition Then
                                    Sm_Ult_Parc = -0.01
                                Else
                                    Sm_Ult_Parc = 0
                                End If
                            End If

                            ' For rows with Tp_Tempo_Lista = 2 in the entry-percentage mode, this
                            ' replaces the cent correction with the amount by which the running
                            ' total exceeds RecordCount - 1 equal shares, provided that difference
                            ' is not negative.
                            If CBool(Taxa_Carteira) Then
                                If rst_FrCond_Pagto.Fields("Tp_Tempo_Lista").Value = 2 Then
                                    If VL_Total_Pedido >= (Vl_Entrada * (rst_FrCond_Pagto.RecordCount - 1)) Then

                                        Sm_Ult_Parc = Format(VL_Total_Pedido - (Vl_Entrada * (rst_FrCond_Pagto.RecordCount - 1)), "0.00")
                                    End If
                                End If
                            End If

                            ' There are three ways to get the due date. A positive preferred day
                            ' rewrites the day of the offset date; a zero or negative preferred
                            ' day uses the base date plus Dias_Lista_Pagto as is; a non-numeric
                            ' one does the same.
                            If IsNumeric(Calc_Vencimento) Then

                                If CDbl(Calc_Vencimento) > 0 Then

                                    Dim Dt_Vencimento As String = "", aux_Dia_Vcto As String, aux_Mes_Vcto As String, aux_Ano_Vcto As String, Tot_Dias As String

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS" Then
                                        ' The due date starts as the base date plus the row's
                                        ' Dias_Lista_Pagto days; the three caller tests compute
                                        ' the same value.
                                        Dt_Vencimento = CDate(aux_Nota).AddDays(CDbl(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value))
                                    End If

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS_RAPIDO" Then
                                        Dt_Vencimento = CDate(aux_Nota).AddDays(CDbl(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value))
                                    End If

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS_BALCAO" Then
                                        Dt_Vencimento = CDate(aux_Nota).AddDays(CDbl(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value))
                                    End If

                                    ' Only the day is replaced. Month and year come from the
                                    ' offset date, so the installment stays in the month the
                                    ' offset reached whatever the preferred day.
                                    aux_Dia_Vcto = Calc_Vencimento
                                    aux_Mes_Vcto = DatePart(DateInterval.Month, CDate(Dt_Vencimento))
                                    aux_Ano_Vcto = DatePart(DateInterval.Year, CDate(Dt_Vencimento))
                                    Tot_Dias = DateTime.DaysInMonth(aux_Ano_Vcto, aux_Mes_Vcto)

                                    ' When the preferred day compares greater than the month's day
                                    ' count, the day count is used; for example, preferred day 31
                                    ' in a 30-day month gives 30.
                                    If aux_Dia_Vcto > Tot_Dias Then
                                        aux_Dia_Vcto = Tot_Dias
                                    End If

                                    ' The rebuilt date is day/month/year text and is parsed back
                                    ' with CDate before being written, so it depends on a
                                    ' day-first date culture.
                                    Dt_Vencimento = aux_Dia_Vcto & "/" & aux_Mes_Vcto & "/" & aux_Ano_Vcto

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS" Then
                                        ' Orders with a numeric currency code and a positive rate
                                        ' go to nf_pedido_fr_pagto_Mo, with an extra value equal
                                        ' to the installment divided by txt_VlCotacao. All others
                                        ' go to nf_pedido_fr_pagto_c.
                                        If IsNumeric(frm_Pedidos.txt_Moeda.Text) = True And CDbl(frm_Pedidos.txt_VlCotacao.Text) > 0 Then
                                            ' Each INSERT writes, in order: the order number, the
                                            ' user code twice, the txt_Carteira number, the row's
                                            ' Sq_nf_pedido_fr_pagto, Busca_DataHora_Servidor(4)
                                            ' plus the row's days, the due date as MM/dd/yyyy, a
                                            ' zero, and the amount Vl_Entrada + Sm_Ult_Parc +
                                            ' aux_Seq. The amount's decimal comma is replaced by a
                                            ' point for SQL.
                                            Call CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_Mo(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_Mo, Dt_vencimento_Mo, Vl_parcela_Mo, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(Dt_Vencimento), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & "," & Replace((Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq)) / CDbl(frm_Pedidos.txt_VlCotacao.Text), ",", ".") & ");")
                                        Else
                                            Call CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(Dt_Vencimento), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                        End If
                                    End If

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS_RAPIDO" Then
                                        If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) = True And CDbl(frm_Pedidos_Rapido.txt_VlCotacao.Text) > 0 Then
                                            Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_Mo(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_Mo, Dt_vencimento_Mo, Vl_parcela_Mo, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(Dt_Vencimento), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & "," & Replace((Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq)) / CDbl(frm_Pedidos_Rapido.txt_VlCotacao.Text), ",", ".") & ");")
                                        Else
                                            Call CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(Dt_Vencimento), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                        End If
                                    End If

                                    ' The counter screen has no currency branch, so its rows
                                    ' always go to nf_pedido_fr_pagto_c.
                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS_BALCAO" Then
                                        Dim RS As ADODB.Recordset

                                        RS = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Balcao.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(Dt_Vencimento), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                    End If

                                Else

                                    ' Preferred day is zero or negative: the due date written is
                                    ' the base date plus Dias_Lista_Pagto, with no change to the
                                    ' day.
                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS" Then
                                        If IsNumeric(frm_Pedidos.txt_Moeda.Text) = True And CDbl(frm_Pedidos.txt_VlCotacao.Text) > 0 Then
                                            Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_Mo(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_Mo, Dt_vencimento_Mo, Vl_parcela_Mo, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & "," & Replace((Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq)) / CDbl(frm_Pedidos.txt_VlCotacao.Text), ",", ".") & ");")
                                        Else
                                            Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                        End If
                                    End If

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS_RAPIDO" Then
                                        If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) = True And CDbl(frm_Pedidos_Rapido.txt_VlCotacao.Text) > 0 Then
                                            Call CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_Mo(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_Mo, Dt_vencimento_Mo, Vl_parcela_Mo, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & "," & Replace((Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq)) / CDbl(frm_Pedidos_Rapido.txt_VlCotacao.Text), ",", ".") & ");")
                                        Else
                                            Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                        End If
                                    End If

                                    If frm_Chamou_Parcelas = "FRM_PEDIDOS_BALCAO" Then
                                        Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Balcao.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                    End If

                                End If

                            Else

                                ' Preferred day is not numeric: these are the same inserts as the
                                ' branch above, with the unadjusted due date.
                                If frm_Chamou_Parcelas = "FRM_PEDIDOS" Then
                                    If IsNumeric(frm_Pedidos.txt_Moeda.Text) = True And CDbl(frm_Pedidos.txt_VlCotacao.Text) > 0 Then
                                        Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_Mo(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_Mo, Dt_vencimento_Mo, Vl_parcela_Mo, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & "," & Replace((Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq)) / CDbl(frm_Pedidos.txt_VlCotacao.Text), ",", ".") & ");")
                                    Else
                                        Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                    End If
                                End If

                                If frm_Chamou_Parcelas = "FRM_PEDIDOS_RAPIDO" Then
                                    If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) = True And CDbl(frm_Pedidos_Rapido.txt_VlCotacao.Text) > 0 Then
                                        Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_Mo(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_Mo, Dt_vencimento_Mo, Vl_parcela_Mo, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & "," & Replace((Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq)) / CDbl(frm_Pedidos_Rapido.txt_VlCotacao.Text), ",", ".") & ");")
                                    Else
                                        Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Rapido.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                    End If
                                End If

                                If frm_Chamou_Parcelas = "FRM_PEDIDOS_BALCAO" Then
                                    Dim RS As ADODB.Recordset = CnBanco.Execute("INSERT INTO nf_pedido_fr_pagto_c(Sq_nf_pedido, Sq_nf_pedido_fr_pagto, Cd_usuario, Cd_login_inc, Dt_criacao, Dt_ult_alteracao, Sq_parcela_c, Dt_vencimento_c, Vl_parcela_c, Vl_parcela) VALUES(" & CLng(ed_Pedido.Text) & "," & Codigo_Usuario & "," & Codigo_Usuario & "," & CLng(frm_Pedidos_Balcao.txt_Carteira.Text) & "," & rst_FrCond_Pagto.Fields("Sq_nf_pedido_fr_pagto").Value & ",'" & Format(Busca_DataHora_Servidor(4).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "','" & Format(CDate(aux_Nota).AddDays(rst_FrCond_Pagto.Fields("Dias_Lista_Pagto").Value), "MM/dd/yyyy") & "',0," & Replace(Vl_Entrada + Sm_Ult_Parc + CDbl(aux_Seq), ",", ".") & ");")
                                End If

                            End If

                            ' Without this advance the loop never reaches EOF.
                            rst_FrCond_Pagto.MoveNext()

                        End While

                        ' Adds the IPI held out before the split back to rows of this order in
                        ' nf_pedido_fr_pagto_c whose Dt_vencimento_c equals the literal date in
                        ' the WHERE clause. Rows sent to the _Mo table are not touched by this
                        ' UPDATE.
                        If rst_FrCond_Pagto.RecordCount > 1 Then

                            Select Case frm_Chamou_Parcelas
                                Case "FRM_PEDIDOS"

                                    If Sm_IPI_Frete = True And CDbl(frm_Pedidos.ed_VlIPI.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando "
                                        Application.DoEvents()

                                        Call CnBanco.Execute("UPDATE nf_pedido_fr_pagto_c SET Vl_parcela = Vl_parcela + " & Replace(CDbl(frm_Pedidos.ed_VlIPI.Text), ",", ".") & " WHERE Sq_nf_pedido = " & CLng(ed_Pedido.Text) & " AND Dt_vencimento_c = '01/01/1900';")
                                    End If

                                Case "FRM_PEDIDOS_RAPIDO"

                                    If Sm_IPI_Frete = True And CDbl(frm_Pedidos_Rapido.ed_VlIPI.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando "
                                        Application.DoEvents()

                                        Dim RS As ADODB.Recordset = CnBanco.Execute("UPDATE nf_pedido_fr_pagto_c SET Vl_parcela = Vl_parcela + " & Replace(CDbl(frm_Pedidos_Rapido.ed_VlIPI.Text), ",", ".") & " WHERE Sq_nf_pedido = " & CLng(ed_Pedido.Text) & " AND Dt_vencimento_c = '01/01/1900';")

                                    End If

                                Case "FRM_PEDIDOS_BALCAO"

                                    If Sm_IPI_Frete = True And CDbl(frm_Pedidos_Balcao.ed_VlIPI.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando "

                                        Application.DoEvents()

                                        Dim RS As ADODB.Recordset = CnBanco.Execute("UPDATE nf_pedido_fr_pagto_c SET Vl_parcela = Vl_parcela + " & Replace(CDbl(frm_Pedidos_Balcao.ed_VlIPI.Text), ",", ".") & " WHERE Sq_nf_pedido = " & CLng(ed_Pedido.Text) & " AND Dt_vencimento_c = '01/01/1900';")

                                    End If

                            End Select

                        End If

                        ' Same add-back for ICMS substitution, under the same RecordCount > 1
                        ' condition that governed the subtraction, so the two stay paired. The
                        ' counter screen has no branch in either place.
                        If rst_FrCond_Pagto.RecordCount > 1 Then

                            Select Case frm_Chamou_Parcelas
                                Case "FRM_PEDIDOS"

                                    If Sm_ICMS_Subst = True And CDbl(frm_Pedidos.ed_VlICMS_Subst.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando "

                                        Application.DoEvents()

                                        Dim RS As ADODB.Recordset = CnBanco.Execute("UPDATE nf_pedido_fr_pagto_c SET Vl_parcela = Vl_parcela + " & Replace(CDbl(frm_Pedidos.ed_VlICMS_Subst.Text), ",", ".") & " WHERE Sq_nf_pedido = " & CLng(ed_Pedido.Text) & " AND Dt_vencimento_c = '01/01/1900';")

                                    End If

                                Case "FRM_PEDIDOS_RAPIDO"

                                    If Sm_ICMS_Subst = True And CDbl(frm_Pedidos_Rapido.ed_VlICMS_Subst.Text) > 0 Then
                                        frm_Principal.st_Status.Text = "Atualizando "

                                        Application.DoEvents()

                                        Dim RS As ADODB.Recordset = CnBanco.Execute("UPDATE nf_pedido_fr_pagto_c SET Vl_parcela = Vl_parcela + " & Replace(CDbl(frm_Pedidos_Rapido.ed_VlICMS_Subst.Text), ",", ".") & " WHERE Sq_nf_pedido = " & CLng(ed_Pedido.Text) & " AND Dt_vencimento_c = '01/01/1900';")

                                    End If

                                Case "FRM_PEDIDOS_BALCAO"
                            End Select

                        End If

                    Else
                        ' Shown whenever Vl_Entrada is not positive, which also covers a total
                        ' reduced to zero or below by the tax subtractions.
                        MsgBox("Condição de Pagamento não foi cadastrada para esta Forma de Pagamento." & vbNewLine & _
                               "Impossível realizar cálculos de Vencimentos.", MsgBoxStyle.Critical, My.Application.Info.Title)

                    End If

                    ' Clears the split state; these locals are not read again after this point.
                    Vl_Entrada = 0
                    exc_Seq = 0
                    Sm_Ult_Parc = 0

                End If

                ' Reloads the grid from the database; the final check below reads
                ' dgv_Detalhamento.RowCount, so this call must come first.
                Carrega_Totais_Parcelas()

                ' Reached on the normal path, including when no condition rows came back.
                .Close()
                rst_FrCond_Pagto = Nothing

            End With

            If dgv_Detalhamento.RowCount > 0 Then

                ' Vl_Minimo_Parcela is not a local; a non-numeric value is replaced by 0, so the
                ' comparison below then counts only negative installments.
                If IsNumeric(Vl_Minimo_Parcela) = False Then Vl_Minimo_Parcela = 0

                frm_Principal.st_Status.Text = "Validando Valores Mínimos das Parcelas..."
                Application.DoEvents()

                ' Counts this order's installments in nf_pedido_fr_pagto_C that are below the
                ' minimum, with the minimum's decimal comma turned into a point for SQL. For
                ' example, a minimum of 50 with rows of 33.34 and 33.33 gives a count of 2.
                If Busca_Count("nf_pedido_fr_pagto_C", "WHERE Sq_nf_pedido = " & CLng(ed_Pedido.Text) & " AND Vl_parcela < " & Replace(CDbl(Vl_Minimo_Parcela), ",", ".")) > 0 Then
                    MsgBox("Existem Parcelas com o Valor de : " & Format(CDbl(Vl_Minimo_Parcela), "0.00"), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Atualizando Valor da Última Parcela..."
                    Application.DoEvents()

                    ' Despite the status text, Deleta_RegTabela is called with the table, the
                    ' Sq_nf_pedido column and the order number. It therefore targets the order as
                    ' a whole, not just the rows below the minimum, and the grid is reloaded
                    ' afterwards.
                    Deleta_RegTabela("nf_pedido_fr_pagto_C", "Sq_nf_pedido", ed_Pedido.Text)

                    Carrega_Totais_Parcelas()
                End If

            End If

            ' Clears this form's own status bar; frm_Principal.st_Status, also written above, is
            ' not reset here.
            st_Status.Text = ""

        Catch ex As Exception
            ' Errors are reported with the method name, then both recordsets are handed to
            ' Fechar_Recordset. Inserts already executed are not undone here.
            Trata_Erros(ex.Message & vbNewLine & "Function: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            Fechar_Recordset(rst_FrPagto)
            Fechar_Recordset(rst_FrCond_Pagto)
        End Try
    End Sub

End Class
