' Loads one settlement record for an installment of a receivable ("CR") or payable ("CP") title
' into the form's tabs, or only refreshes the header and accounting tabs for any other origin.
' Localizar reads the launch and installment keys from the current row of the matching grid on
' frm_Financeiro_Baixa_Titulos and takes the item key from Codigo_Pesquisado. It then copies each
' column into the text boxes and labels and loads the header and the installment lists. Next it
' totals the advances used by this settlement, loads the accounting table, and finally sets the
' buttons and whether deletion is allowed. Clearing Codigo_Pesquisado after each query means
' another call does nothing until a new item is chosen.
Imports ADODB


Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits Form

    ' Controla_Botoes commands: 1 new record, 3 edit, 4 record shown.
    Private Enum Botoes_Registro As Byte
        ''' <summary>
        ''' This is the only value declared, and every path through Localizar that gets past the
        ''' search check passes it to Controla_Botoes, even when no row is found.
        ''' </summary>
        Desbloqueado = 4
    End Enum

    ''' <summary>
    ''' Codigo_Pesquisado must hold the chosen item, and the relevant grid on
    ''' frm_Financeiro_Baixa_Titulos must have a current row. If CurrentRow is Nothing, the
    ''' exception is caught and reported through Trata_Erros.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Zero means no item was chosen, so the method leaves before the status bar or the
            ' loading indicator is touched, and Loading_Fim is never needed.
            If Codigo_Pesquisado = 0 Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the blocking database work begins.
            Application.DoEvents()

            Loading_Inicia(False)

            Dim aSQL As String

            With TbFinanceiroBaixaTitulos

                ' TbFinanceiroBaixaTitulos lives at form level and is reused on each call, so a
                ' recordset left open by an earlier search is closed first, because ADO refuses to
                ' Open an already open recordset.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The first two characters of lab_Origem pick the branch: "CR" uses the
                ' receivables grid and view, "CP" uses the payables ones, and anything else skips
                ' the installment detail.
                If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                    ' The flag is set before the query runs, so it stays True even when the query
                    ' returns no row.
                    X_Baixa_CR = True

                    ' The launch and installment come from hidden columns of the selected
                    ' receivable row and the item from Codigo_Pesquisado, so the three keys
                    ' together select exactly one settlement line of that installment.
                    aSQL = "SELECT * FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS_BAIXA_TITULOS " & "WHERE (CD_LANCAMENTO = " & CLng(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value) & ") AND (NR_PARCELA = " & CLng(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value) & ") AND " & "(CD_ITEM = " & Codigo_Pesquisado & ")"
                    .Open(aSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    ' Reset right after opening, so a later call exits at the first check unless a
                    ' new item has been chosen, whether or not a row came back.
                    Codigo_Pesquisado = 0
                    aSQL = String.Empty

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    X_Baixa_CP = True

                    ' Same key scheme as the CR branch, but the view and the grid column names
                    ' differ and carry the _CP suffix.
                    aSQL = "SELECT * FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & "WHERE (CD_LANCAMENTO = " & CLng(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value) & ") AND (NR_PARCELA = " & CLng(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value) & ")AND " & "(CD_ITEM = " & Codigo_Pesquisado & ")"
                    .Open(aSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Codigo_Pesquisado = 0
                    aSQL = String.Empty

                Else
                    'TF não possui detalhes de parcela a serem buscadas - nesse caso executamos somente as outras abas que exigem alteração no cabeçalho
                    Carrega_Dados_Cabecalho()

                    ' This path returns before the detail fields, the advances and the
                    ' delete-button logic, so btn_Excluir keeps whatever state it had.
                    CarregarTabelaContabil()

                    Controla_Botoes(Botoes_Registro.Desbloqueado)

                    frm_Principal.st_Status.Text = "Pronto."

                    Loading_Fim(False)

                    Return
                End If

                ' The test is <= 0 rather than = 0 so that a RecordCount of -1, which ADO reports
                ' when it cannot count the rows, also takes this exit. The form fields keep their
                ' earlier contents.
                If .RecordCount <= 0 Then

                    Controla_Botoes(Botoes_Registro.Desbloqueado)

                    Loading_Fim(False)

                    Return

                End If

                ' Numeric columns are guarded with IsNumeric, text columns with IsDBNull and dates
                ' with IsDate. A null column leaves the control's previous text in place instead
                ' of raising a conversion error.
                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_ID").Value) Then

                    lbl_ID.Text = .Fields("CD_ID").Value

                End If
                'Aba Registros
                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_ITEM").Value) Then

                    ed_Item.Text = .Fields("CD_ITEM").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_MOEDA").Value) Then

                    txt_Moeda.Text = .Fields("CD_MOEDA").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CORRENTE").Value) Then

                    txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_HISTORICO").Value) Then

                    txt_Historico.Text = .Fields("CD_HISTORICO").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CONTABIL").Value) Then

                    txt_Conta_CTB.Text = .Fields("CD_CONTA_CONTABIL").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("NR_CHEQUE").Value) Then

                    txt_NrCheque.Text = .Fields("NR_CHEQUE").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_JURO").Value) Then

                    txt_VlJuros.Text = .Fields("VL_JURO").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_MULTA").Value) Then

                    txt_VlMulta.Text = .Fields("VL_MULTA").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_PAGAMENTO").Value) Then

                    txt_VlRecebido.Text = .Fields("VL_PAGAMENTO").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_VARIACAO").Value) Then

                    txt_VlVariacao.Text = .Fields("VL_VARIACAO").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_DESCONTO").Value) Then

                    txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_COTACAO").Value) Then

                    txt_VlCotacao.Text = .Fields("VL_COTACAO").Value

                End If

                ' Unlike the other codes, the accounting table code is only checked for null, so
                ' non-numeric codes are shown too.
                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("CD_TABELA_CONTABIL").Value) Then
                    txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_TABELA_CONTABIL").Value) Then
                    lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CAIXA").Value) Then
                    txtCaixa.Text = .Fields("CD_CAIXA").Value
                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CAIXA").Value) Then
                    ' ObterDescricaoCaixa turns the cash-box code into its description. The label
                    ' is only touched when the code is numeric.
                    lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(.Fields("CD_CAIXA").Value), "")
                End If

                ' Payment method code and description are always assigned, falling back to an
                ' empty string, so a value from an earlier record never remains here.
                txt_FrPagto.Text = If(IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_FORMA_PAGAMENTO").Value), .Fields("CD_FORMA_PAGAMENTO").Value, "")
                lbl_FrPagto.Text = If(IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_FORMA_PAGAMENTO").Value), .Fields("DS_FORMA_PAGAMENTO").Value, "")

                ' The foreign-currency amount is the received value divided by the exchange rate,
                ' rounded to 4 places away from zero. For example, 1000 received at a rate of 3
                ' gives 333.3333, and a rate of zero or less leaves it at 0, which avoids dividing
                ' by zero.
                Dim moeda_geral As Decimal = 0.0
                If txt_VlCotacao.Text > 0 Then
                    moeda_geral = txt_VlRecebido.Text / txt_VlCotacao.Text
                End If

                lbl_Info_Cotacao.Text = "Valor em moeda estrangeira: " & CStr(Decimal.Round(moeda_geral, 4, MidpointRounding.AwayFromZero)) & " "
                lbl_Info_Cotacao.Visible = True

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_OBS").Value) Then

                    txt_OBS.Text = .Fields("DS_OBS").Value

                End If

                'Aba Detalhes 
                If IsDate(TbFinanceiroBaixaTitulos.Fields("DT_PAGAMENTO").Value) Then

                    ' The payment date is formatted as dd/MM/yyyy, while the registration and
                    ' update dates below are shown with the default conversion, time included.
                    txt_DtRecebimento.Text = Format(.Fields("DT_PAGAMENTO").Value, "dd/MM/yyyy")

                End If

                If IsDate(TbFinanceiroBaixaTitulos.Fields("DT_CADASTRO").Value) Then

                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                End If

                If IsDate(TbFinanceiroBaixaTitulos.Fields("DT_ATUALIZACAO").Value) Then

                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                End If

                'TORP-552
                If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                    ' CR and CP rows carry the same "other additions and deductions" data under
                    ' column names with different suffixes, and both fill the same controls.
                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_OUTROS_ACRESCIMOS_CR").Value) Then

                        txt_VlOutros_Acrescimos.Text = .Fields("VL_OUTROS_ACRESCIMOS_CR").Value

                    End If

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value) Then

                        txt_Conta_Contabil_OutrosAcrescimos.Text = .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value

                    End If

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value) Then

                        txt_Conta_Contabil_OutrasDeducoes.Text = .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value

                    End If

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_OUTRAS_DEDUCOES_CR").Value) Then

                        txt_VlOutras_Deducoes.Text = .Fields("VL_OUTRAS_DEDUCOES_CR").Value

                    End If

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_OUTROS_ACRESCIMOS_CP").Value) Then

                        txt_VlOutros_Acrescimos.Text = .Fields("VL_OUTROS_ACRESCIMOS_CP").Value

                    End If

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value) Then

                        txt_Conta_Contabil_OutrosAcrescimos.Text = .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value

                    End If

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value) Then

                        txt_Conta_Contabil_OutrasDeducoes.Text = .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value

                    End If

                    If IsNumeric(TbFinanceiroBaixaTitulos.Fields("VL_OUTRAS_DEDUCOES_CP").Value) Then

                        txt_VlOutras_Deducoes.Text = .Fields("VL_OUTRAS_DEDUCOES_CP").Value

                    End If

                End If

                Set_Informacoes_Extras(Me, .Fields("CD_ORIGEM_DADOS").Value, New Opcoes_Informacoes_Extras(True))
                ' IIf yields an empty string when the origin column is null.
                lbl_OrigemDados.Text = IIf(Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("CD_ORIGEM_DADOS").Value), TbFinanceiroBaixaTitulos.Fields("CD_ORIGEM_DADOS").Value, String.Empty)

                ' A numeric reconciling-user code marks the settlement as reconciled, and that
                ' later disables deletion.
                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_USUARIO_CONCILIACAO").Value) Then

                    X_Conciliado = True

                Else

                    X_Conciliado = False

                End If

                ' This is the form's own status label, not frm_Principal's.
                st_Status.Text = "Aguarde... " & "Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_LOGIN").Value) Then

                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_LOGINAT").Value) Then

                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_USUARIO_AUTORIZOU").Value) Then

                    lbl_UsuarioAutorizou_Credito.Text = .Fields("DS_USUARIO_AUTORIZOU").Value

                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CORRENTE").Value) Then

                    ' lbl_Conta_Corrente is built in up to three steps: the account description,
                    ' then " - " plus the linked ledger code, then ": " plus its description. For
                    ' example, "CONTA MOVIMENTO - 11201: BANCOS".
                    lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value

                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_HISTORICO").Value) Then

                    lbl_Historico.Text = .Fields("DS_HISTORICO").Value

                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_MOEDA").Value) Then

                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value

                End If

                If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CONTABIL").Value) Then

                    lbl_Conta_CTB.Text = .Fields("DS_CONTA_CONTABIL").Value

                End If

                If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                    If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value) Then

                        lbl_Conta_CTB_OutrosAcrescimos.Text = .Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value

                    End If

                    If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value) Then

                        lbl_Conta_CTB_OutrasDeducoes.Text = .Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value

                    End If

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value) Then

                        lbl_Conta_CTB_OutrosAcrescimos.Text = .Fields("DS_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value

                    End If

                    If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value) Then

                        lbl_Conta_CTB_OutrasDeducoes.Text = .Fields("DS_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value

                    End If

                End If

                If IsNumeric(TbFinanceiroBaixaTitulos.Fields("CD_CONTA_CTB_CONTA_CORRENTE").Value) Then

                    lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & " - " & .Fields("CD_CONTA_CTB_CONTA_CORRENTE").Value

                    If Not IsDBNull(TbFinanceiroBaixaTitulos.Fields("DS_CONTA_CTB_CONTA_CORRENTE").Value) Then
                        lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & ": " & .Fields("DS_CONTA_CTB_CONTA_CORRENTE").Value
                    End If

                End If

                If Mid(lab_Origem.Text, 1, 2) = "CR" Then
                    ' Any cell value other than 1 shows the notice that this entry does not move
                    ' the credit limit.
                    If frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_X_MOVIMENTA_LIMITE_CREDITO").Value = 1 Then
                        lbl_Movimenta_Limite_Credito.Visible = False
                    Else
                        lbl_Movimenta_Limite_Credito.Text = "LANÇAMENTO NÃO MOVIMENTA LIMITE DE CRÉDITO"
                        lbl_Movimenta_Limite_Credito.Visible = True
                    End If
                End If

            End With

            ' The header is loaded after the recordset is read, and then CR loads its receipts
            ' list and totals while CP loads its payments list.
            Carrega_Dados_Cabecalho()

            If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                Carrega_Recebimentos()

                CarregarTotalizador()

            ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                Carrega_Pagamentos()

            End If

            'tenho que buscar o cadastro de adiantamentos q foram usado na baixa
            'o saldo nao pode ser maior do que o total usado nas baixas
            Dim Valor_Baixa_Titulo As String = "0,00"
            ' For CR this value goes through Valor_Adto_Inferior before being added to the advance
            ' total. For CP it stays "0,00", which CDbl reads as zero.
            Dim TbAdiantamentos As Recordset = New Recordset
            With TbAdiantamentos

                If .State = ObjectStateEnum.adStateOpen Then .Close()

                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, so the > 0
                ' test below is reliable.
                .CursorLocation = CursorLocationEnum.adUseClient

                aSQL = String.Empty

                'todo o detalhamento das baixas nao será exibida...será mostrado somente os das outras abas que nao é dependente da parcela
                If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                    ' Val turns blank or non-numeric key text into 0, so the query still runs and
                    ' simply matches key 0.
                    aSQL = "SELECT * FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & "WHERE CD_LCTO_CR = " & Val(ed_Lancamento.Text) & " AND NR_PARCELA = " & Val(ed_NrParcela.Text) & " AND CD_ITEM = " & Val(ed_Item.Text)

                    Valor_Adto_Inferior(Valor_Baixa_Titulo)

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    aSQL = "SELECT * FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & "WHERE CD_LCTO_CP = " & Val(ed_Lancamento.Text) & " AND NR_PARCELA = " & Val(ed_NrParcela.Text) & " AND CD_ITEM = " & Val(ed_Item.Text)

                End If

                ' aSQL always holds a query here, because any origin other than CR or CP has
                ' already returned.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, _
                                Me.Name, _
                                0, _
                                TbAdiantamentos, _
                                aSQL)

                aSQL = String.Empty

                If .RecordCount > 0 Then

                    ' Only the first advance row's VL_SAIDA is used, plus any fine and the
                    ' settlement value. For example, 500 with a fine of 10 and "0,00" gives 510.
                    ' When no row exists, Valor_Saldo_Adto_Usado keeps its earlier value.
                    Valor_Saldo_Adto_Usado = .Fields("VL_SAIDA").Value

                    If CDbl(txt_VlMulta.Text) <> 0 Then
                        Valor_Saldo_Adto_Usado += CDbl(txt_VlMulta.Text)
                    End If

                    Valor_Saldo_Adto_Usado += CDbl(Valor_Baixa_Titulo)

                End If

                .Close()

                TbAdiantamentos = Nothing

            End With

            CarregarTabelaContabil()

            Controla_Botoes(Botoes_Registro.Desbloqueado)

            frm_Principal.st_Status.Text = "Pronto."

            ' A reconciled settlement can never be deleted. Otherwise the user's X_EXCLUIR
            ' permission decides.
            If X_Conciliado Then

                btn_Excluir.Enabled = False

            ElseIf TbPermissoes.Fields("X_EXCLUIR").Value = False Then

                btn_Excluir.Enabled = False

            Else

                btn_Excluir.Enabled = True

            End If

        Catch ex As Exception

            ' Any failure in the method is reported with its name, so the message shows which step
            ' of the search failed.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, _
                        Me.Name, _
                        Nothing)

        End Try

    End Sub

End Class
