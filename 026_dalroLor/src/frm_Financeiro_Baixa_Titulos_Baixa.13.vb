' Settles and prints receipts for the payment settlement shown in the detail grid, and handles the
' discount percentage box on the same form. Relatorio_Recibos finds the grid row for one item and
' inserts a receipt row if none exists yet for that entry, installment and settlement id. It then
' leaves a report selection formula in the shared Ds_Formula_Relatorio field and opens one of two
' report layouts. Valor_Numerico turns typed entry, installment, entity and document numbers into
' invariant-culture numerals before they are joined into the SQL and the formula. The discount
' percentage handlers turn a percentage typed on Enter into a discount amount taken from the
' received value.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Repositorio
Imports System.Globalization

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the receipt for the grid row whose CD_ITEM equals Cod_Item. lab_Origem decides
    ''' between receivable (CR) and payable (CP) columns. The insert is skipped when a matching
    ''' receipt already exists, but the filter is still built, so calling this again for the same
    ''' item reprints the stored receipt rather than adding another.
    ''' </summary>
    Private Sub Relatorio_Recibos(ByVal Cod_Item As String)
        Try
            ' With no grid rows there is nothing to match, so the method leaves before touching
            ' the formula or showing any message.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub


            Dim intCont As Integer = 0
            ' Ds_Formula_Relatorio lives outside this method, so it is cleared here; otherwise a
            ' filter left by an earlier call would make the empty check below pass and print the
            ' wrong receipt.
            Ds_Formula_Relatorio = ""

            ' Only the first two characters of the origin label are compared. Any prefix other
            ' than CR or CP matches no case, leaves the formula empty and ends in the "no receipt"
            ' message.
            Select Case Mid(lab_Origem.Text, 1, 2)
                Case "CR"
                    ' Commits any cell still being edited, so the Value reads below see what the
                    ' user typed rather than the value before the edit.
                    dgv_Detalhamento.EndEdit()

                    Ds_Pesquisa.Tables(0).GetChanges()
                    ' The scan stops at the first row whose item matches, so each call handles one
                    ' grid row and builds one filter clause.
                    For intCont = 0 To dgv_Detalhamento.RowCount - 1
                        If dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value = Cod_Item Then
                            ' Receivable duplicate check is keyed on entry, installment, item and
                            ' settlement row id (CD_ID). The insert runs only when Busca_Count
                            ' returns zero or less.
                            If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR = " & Valor_Numerico(ed_Lancamento.Text) & " AND NR_PARCELA = " & Valor_Numerico(ed_NrParcela.Text) & " AND CD_ITEM = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value & " AND CD_ID_BAIXA = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value) <= 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                ' Lets the status bar repaint before the database work blocks the
                                ' UI thread.
                                Application.DoEvents()


                                ' These two boxes are read with CDec, which uses the current
                                ' culture, unlike the invariant parse in Valor_Numerico.
                                ' Non-numeric text throws and lands in the Catch before anything
                                ' is inserted.
                                Dim VlOutrasDeducoes As Decimal = CDec(txt_VlOutras_Deducoes.Text)
                                Dim VlOutrosAcrescimos As Decimal = CDec(txt_VlOutros_Acrescimos.Text)

                                ' Values follow the column list in order. Amounts go through CStr
                                ' and then have commas swapped for dots, so 1234,56 becomes the
                                ' SQL literal 1234.56. Dates are written as yyyy-MM-dd text for
                                ' the same culture independence. VL_TOTAL is payment + fine +
                                ' interest - discount + other additions - other deductions, e.g.
                                ' 100 + 2 + 1 - 5 + 3 - 4 = 97.
                                CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO (" &
                                    "    CD_EMPRESA, " &
                                    "            CD_FILIAL, " &
                                    "           CD_USUARIO, " &
                                    "            CD_USUARIOAT, " &
                                    "          CD_LANCAMENTO_CR, " &
                                    "             CD_ENTIDADE, " &
                                    "                CD_ITEM, " &
                                    "                                                           DS_EXTENSO, " &
                                    "                                                                             DS_REFERENTE, " &
                                    "                                     CD_ORIGEM_DADOS, " &
                                    "DT_CADASTRO, DT_ATUALIZACAO, " &
                                    "VL_RECIBO, " &
                                    "                                                                                       VL_JURO, " &
                                    "                                                                             VL_MULTA, " &
                                    "                                                                             VL_TOTAL, " &
                                    "                                                                                                                                                                                                                                                                                                                                                                VL_DESCONTO, " &
                                    "                                                                             VL_SALDO, " &
                                    "                                                                             NR_DOCUMENTO, " &
                                    "               NR_PARCELA, " &
                                    "                DT_VENCIMENTO, " &
                                    "                                                                                                                 DT_RECIBO, " &
                                    "                                                                                                                           DS_NOMINAL, " &
                                    "                           CD_ID_BAIXA, " &
                                    "                                              VL_OUTRAS_DEDUCOES, " &
                                    "                     VL_OUTROS_ACRESCIMOS)" &
                                    "VALUES " &
                                    "                               (" & Codigo_Empresa &
                                    ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Valor_Numerico(ed_Lancamento.Text) & ", " & Valor_Numerico(ed_Entidade.Text) & ", " &
                                    dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value & ", ' " &
                                    NumeroToExtenso(dgv_Detalhamento.Rows(intCont).Cells("VL_PAGAMENTO").Value) & "', " &
                                    "'" & "RECEBIMENTO DOCUMENTO " & Replace(ed_Documento.Text, "'", "''") & "', " &
                                    "35, " &
                                    "             GETDATE(),   " & "GETDATE(),  " &
                                    Replace(CStr(CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_PAGAMENTO").Value)), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_JURO").Value), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_MULTA").Value), ",", ".") & ", " &
                                    Replace(Replace(CStr(CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_PAGAMENTO").Value) + CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_MULTA").Value + CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_JURO").Value) - CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_DESCONTO").Value) + VlOutrosAcrescimos - VlOutrasDeducoes)), ",", "."), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_DESCONTO").Value), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_SALDO").Value), ",", ".") & ", " &
                                    Valor_Numerico(ed_Documento.Text) & ", " &
                                    Valor_Numerico(ed_NrParcela.Text) & ", " &
                                    "CONVERT(DATETIME, '" & Format(CDate(dgv_Detalhamento.Rows(intCont).Cells("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                    "CONVERT(DATETIME, '" & Format(CDate(dgv_Detalhamento.Rows(intCont).Cells("DT_PAGAMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                    "'" & Replace(lbl_Entidade.Text, "'", "''") & "'," & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value & "," &
                                    Replace(CStr(CDec(txt_VlOutras_Deducoes.Text)), ",", ".") & ", " &
                                    Replace(CStr(CDec(txt_VlOutros_Acrescimos.Text)), ",", ".") & ")")
                            End If

                            ' The filter below is built whether or not a receipt was just
                            ' inserted.
                            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                            Application.DoEvents()
                            ' The clause selects the receipt by the same four keys used in the
                            ' existing-receipt check. The field names are in curly braces, as the
                            ' report formula syntax expects.
                            If Ds_Formula_Relatorio = "" Then
                                Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & Valor_Numerico(ed_Lancamento.Text) & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Valor_Numerico(ed_NrParcela.Text) & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value
                            Else
                                Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & Valor_Numerico(ed_Lancamento.Text) & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Valor_Numerico(ed_NrParcela.Text) & " AND {SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value & " AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value
                            End If
                            ' Leaving here keeps the formula to a single receipt clause per call.
                            Exit For
                        End If
                    Next
                ' Payable branch: the same steps as CR, but keyed on CD_LANCAMENTO_CP. Its
                ' existence check and filter leave out CD_ITEM, so one receipt is found per entry,
                ' installment and settlement id.
                Case "CP"
                    dgv_Detalhamento.EndEdit()

                    Ds_Pesquisa.Tables(0).GetChanges()
                    For intCont = 0 To dgv_Detalhamento.RowCount - 1
                        If dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value = Cod_Item Then
                            ' Without CD_ITEM in this condition, a receipt already stored for that
                            ' settlement id blocks a new insert whatever item the row carries.
                            If Busca_Count("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP = " & Valor_Numerico(ed_Lancamento.Text) & " AND NR_PARCELA = " & Valor_Numerico(ed_NrParcela.Text) & " AND CD_ID_BAIXA = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value) <= 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Recibo."
                                Application.DoEvents()

                                ' Same column order as the receivable insert. Here VL_RECIBO is
                                ' converted with CStr straight from the cell, and the additions
                                ' and deductions in VL_TOTAL are read again from the text boxes
                                ' with CDec.
                                CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_RECIBO (" &
                                    "    CD_EMPRESA, " &
                                    "            CD_FILIAL, " &
                                    "           CD_USUARIO, " &
                                    "            CD_USUARIOAT, " &
                                    "          CD_LANCAMENTO_CP, " &
                                    "            CD_ENTIDADE, " &
                                    "                CD_ITEM, " &
                                    "                                                            DS_EXTENSO, " &
                                    "                                                                           DS_REFERENTE, " &
                                    "                                       CD_ORIGEM_DADOS, " &
                                    "DT_CADASTRO, DT_ATUALIZACAO, " &
                                    "VL_RECIBO, " &
                                    "                                                                                VL_JURO, " &
                                    "                                                                             VL_MULTA, " &
                                    "                                                                             VL_TOTAL, " &
                                    "                                                                                                                                                                                                                                                                                            VL_DESCONTO, " &
                                    "                                                                             VL_SALDO, " &
                                    "                                                                            NR_DOCUMENTO, " &
                                    "                 NR_PARCELA, " &
                                    "              DT_VENCIMENTO, " &
                                    "                                                                                                                 DT_RECIBO, " &
                                    "                                                                                                                    DS_NOMINAL, " &
                                    "                  CD_ID_BAIXA, " &
                                    "                                               VL_OUTRAS_DEDUCOES, " &
                                    "                                                                VL_OUTROS_ACRESCIMOS " &
                                    " )" &
                                    "VALUES " &
                                    "                               (" & Codigo_Empresa &
                                    ", " & Codigo_Filial & "," & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Valor_Numerico(ed_Lancamento.Text) & ", " & Valor_Numerico(ed_Entidade.Text) & "," &
                                    dgv_Detalhamento.Rows(intCont).Cells("CD_ITEM").Value & ", ' " &
                                    NumeroToExtenso(dgv_Detalhamento.Rows(intCont).Cells("VL_PAGAMENTO").Value) & "', " &
                                    "'" & "RECEBIMENTO DOCUMENTO " & Replace(ed_Documento.Text, "'", "''") & "', " &
                                    "35, " &
                                    "             GETDATE(),   " & "GETDATE(),  " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_PAGAMENTO").Value), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_JURO").Value), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_MULTA").Value), ",", ".") & ", " &
                                    Replace(CStr(CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_PAGAMENTO").Value) + CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_JURO").Value) + CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_MULTA").Value) - CDbl(dgv_Detalhamento.Rows(intCont).Cells("VL_DESCONTO").Value) + CDec(txt_VlOutros_Acrescimos.Text) - CDec(txt_VlOutras_Deducoes.Text)), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_DESCONTO").Value), ",", ".") & ", " &
                                    Replace(CStr(dgv_Detalhamento.Rows(intCont).Cells("VL_SALDO").Value), ",", ".") & ", " &
                                    Valor_Numerico(ed_Documento.Text) & ", " &
                                    Valor_Numerico(ed_NrParcela.Text) & ", " &
                                    "CONVERT(DATETIME, '" & Format(CDate(dgv_Detalhamento.Rows(intCont).Cells("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                    "CONVERT(DATETIME, '" & Format(CDate(dgv_Detalhamento.Rows(intCont).Cells("DT_PAGAMENTO").Value), "yyyy-MM-dd") & "', 102), " &
                                    "'" & Replace(lbl_Entidade.Text, "'", "''") & "'," & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value & "," &
                                    Replace(CStr(CDec(txt_VlOutras_Deducoes.Text)), ",", ".") & ", " &
                                    Replace(CStr(CDec(txt_VlOutros_Acrescimos.Text)), ",", ".") & ")")

                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Montando Filtros."
                            Application.DoEvents()
                            ' Matches the payable existence check: entry, installment and
                            ' settlement id only.
                            If Ds_Formula_Relatorio = "" Then
                                Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & Valor_Numerico(ed_Lancamento.Text) & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Valor_Numerico(ed_NrParcela.Text) & " AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value
                            Else
                                Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & Valor_Numerico(ed_Lancamento.Text) & " AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & Valor_Numerico(ed_NrParcela.Text) & " AND {SRE_FINANCEIRO_RECIBO.CD_ID_BAIXA} = " & dgv_Detalhamento.Rows(intCont).Cells("CD_ID").Value
                            End If
                            Exit For
                        End If
                    Next
            End Select
            ' An empty formula means the origin was neither CR nor CP, or no grid row carried
            ' Cod_Item.
            If Trim(Ds_Formula_Relatorio) = "" Then
                MsgBox("Nenhum Recibo a Imprimir.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            Else
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()

                ' The print settings form is prepared before the report call.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                ' When ExisteAdequacao returns True, the payment order layout is used instead of
                ' the collective receipts layout. Both get the same options and an empty extra
                ' argument.
                If _adequacaoRamoAtividadeServico.ExisteAdequacao() Then
                    Call Centra_Relatorio("rel_Financeiro_OrdemPagamento.lay", "ORDEM DE PAGAMENTO", "Emissão de Ordem de Pagamento", New Opcoes_Relatorio(True, True), "", 0)
                Else
                    Call Centra_Relatorio("rel_Financeiro_Recibo.lay", "RECIBOS COLETIVOS.", "Emissão de Recibos Coletivos", New Opcoes_Relatorio(True, True), "", 0)
                End If
            End If
        Catch Ex As Exception
            ' Any failure, including a conversion or FormatException from the value readers, is
            ' reported through Trata_Erros with the failing method's name. A receipt inserted
            ' before the failure stays in the table.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Normalizes numeric text so it can be concatenated safely into SQL and the report formula
    ''' regardless of the machine's culture.
    ''' </summary>
    Private Function Valor_Numerico(ByVal Valor As String) As String
        Dim Numero As Decimal
        ' Accepts only an optional sign, surrounding spaces and a dot as decimal point, e.g. "
        ' -12.50 " gives "-12.50". "1,234", letters and empty text fail to parse and raise
        ' FormatException instead of returning a default.
        If Not Decimal.TryParse(Valor, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite Or NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, Numero) Then
            Throw New FormatException("Valor numérico inválido: " & Valor)
        End If
        ' Decimal keeps its parsed scale, so "7.00" comes back as "7.00", always with a dot.
        Return Numero.ToString(CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' On entry the box's help text and mode are passed to ComFocus.
    ''' </summary>
    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        Call ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub
    ''' <summary>
    ''' On Enter, validates the percentage and derives the discount amount from the received amount.
    ''' Formata_Campos runs before the check so the text is in the form CDbl reads.
    ''' </summary>
    Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
        Try
            ' When the text equals txt_DescCampo, no calculation is attempted.
            If txt_PrDesconto.Text = txt_DescCampo Then Exit Sub

            If e.KeyCode = Keys.Enter Then
                Formata_Campos()

                ' Anything above 100 resets both percentage and amount to 0, refocuses the box and
                ' reformats; a percentage of exactly 100 is accepted.
                If CDbl(txt_PrDesconto.Text) > 100 Then
                    MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_PrDesconto.Text = 0
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Focus()
                    Formata_Campos()
                    Exit Sub
                End If

                ' Discount amount = received × percentage / 100, e.g. 250 received at 10 gives 25.
                txt_VlDesconto.Text = CDbl(txt_VlRecebido.Text) * (CDbl(txt_PrDesconto.Text) / 100)

                Formata_Campos()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' Each typed character is replaced by the character whose code NumerosD returns, given the
        ' key code and the current text of whichever control is active.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        ' On leaving the box, control passes to SemFocus with mode 1.
        Call SemFocus(Me, txt_PrDesconto, 1)
    End Sub
End Class
