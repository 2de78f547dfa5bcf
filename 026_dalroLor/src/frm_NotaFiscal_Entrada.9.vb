' Posts the financial side of an incoming invoice that returns goods from an earlier sale, for
' document types whose return type is 5 or 6. Gerar_Baixa_Devolucao finds the sales invoice in
' CD_NOTA_FATURAMENTO_DEVOLUCAO and settles against that sale's receivable title, its daily cash
' entry, or neither. It reads the current TbNFEntrada row, the form fields lbl_Cod, txt_Documento,
' txt_DtEmissao, ed_VlTotalNF and txt_Filial, and the form-level flags
' X_Gerar_Adiantamento_Devolucao_NF, X_Transferencia_Financeira_Devolucao,
' X_Baixar_Financeira_Devolucao, X_Contabilizar and Nr_Metodo_Adiantamento_Devolucao. Depending on
' those flags it writes a daily current-account entry, inserts receivable write-offs installment
' by installment, or goes straight to Gera_Adiantamento_Devolucao, optionally calling
' SP_CONTABIL_CONTABILIZAR. The entry row must already exist in TBL_COMPRAS_NOTAFISCAL_ENTRADA,
' because the cash insert selects from it by lbl_Cod.
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Baixa_Devolucao()
        Try
            ' Feature switch: when return advances are off, nothing is posted at all.
            If Not X_Gerar_Adiantamento_Devolucao_NF Then
                Exit Sub
            End If

            ' The document type code is concatenated unquoted into the lookup filter below, so a
            ' non-numeric value stops here rather than producing a broken WHERE clause.
            If Not IsNumeric(TbNFEntrada.Fields("CD_TIPODOCUMENTO").Value) Then
                Exit Sub
            End If

            Dim CD_Nota As String = ""

            ' Each status message is followed by DoEvents so the main form repaints between the
            ' blocking database calls; the same pair precedes every lookup below.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()

            ' The return type comes back as a String and Select Case compares it with the numeric
            ' labels by implicit conversion, so "5" matches Case 5; only types 5 and 6 do any
            ' work.
            Dim X_Tipo_Devolucao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO_DEVOLUCAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & TbNFEntrada.Fields("CD_TIPODOCUMENTO").Value, "", "")
            Dim XBaixou As Boolean = False
            Dim Vl_Baixado As String = "0"

            Select Case X_Tipo_Devolucao
                Case 5, 6
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Conta Corrente Devolução."
                    Application.DoEvents()
                    ' The return current account and history codes are read per company and branch
                    ' (Codigo_Empresa, Codigo_Filial); every posting step later requires both to
                    ' be numeric.
                    Dim CD_Conta_Corrente_Devolucao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CORRENTE_DEVOLUCAO", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Histórico Devolução."
                    Application.DoEvents()
                    Dim CD_Historico_Devolucao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO_DEVOLUCAO", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                    Select Case X_Tipo_Devolucao
                        Case 5, 6
                            ' CD_Nota links this entry to the sales invoice being returned and is
                            ' used unquoted in every lookup that follows.
                            If IsNumeric(TbNFEntrada.Fields("CD_NOTA_FATURAMENTO_DEVOLUCAO").Value) Then
                                CD_Nota = TbNFEntrada.Fields("CD_NOTA_FATURAMENTO_DEVOLUCAO").Value
                            End If
                    End Select
                    ' Without a sales invoice there is nothing to settle against, so the method
                    ' ends before touching any financial table.
                    If Not IsNumeric(CD_Nota) Then
                        Exit Sub
                    End If


                    Dim CD_Lancamento_Receber As String = ""
                    Select Case X_Tipo_Devolucao
                        Case 5, 6
                            frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                            Application.DoEvents()
                            ' The receivable title created by that sales invoice; when the result
                            ' is not numeric the whole write-off section is skipped and the
                            ' fallback at the end of the case sees it.
                            CD_Lancamento_Receber = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_NOTA_FATURAMENTO = " & CD_Nota, "", "")
                    End Select

                    If IsNumeric(CD_Lancamento_Receber) Then
                        Dim X_Conta_Contabil As String = Busca_Conta_Contabil()

                        ' All three codes are embedded unquoted in the SQL below, so each must be
                        ' numeric before anything is written.
                        If IsNumeric(CD_Conta_Corrente_Devolucao) And IsNumeric(CD_Historico_Devolucao) And IsNumeric(X_Conta_Contabil) Then

                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Saldo Financeiro - Devolução CR."
                            Application.DoEvents()

                            Dim Tb_Temp As New ADODB.Recordset
                            Dim Abrir As String = ""

                            ' Both the daily-entry path and the write-off path sit under this
                            ' flag; with it off, a found receivable produces no posting.
                            If X_Transferencia_Financeira_Devolucao = True Then
                                Try
                                With Tb_Temp
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    ' CursorLocation 3 is adUseClient, which makes RecordCount
                                    ' return the real row count that the tests below rely on.
                                    .CursorLocation = 3

                                    ' First query: only installments that still carry a balance.
                                    Abrir = "SELECT NR_PARCELA, VL_SALDO, VL_PARCELA, VL_TITULO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & CD_Lancamento_Receber & " AND VL_SALDO > 0"
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Abrir)
                                    Abrir = String.Empty

                                    ' No open balance means the title is either fully settled or
                                    ' has no installments; the second query tells the two apart.
                                    If .RecordCount <= 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Financeiro - Devolução CR."
                                        Application.DoEvents()

                                        If .State = 1 Then .Close()

                                        ' Same query without the balance filter, reusing the
                                        ' recordset after it has been closed.
                                        Abrir = "SELECT NR_PARCELA, VL_SALDO, VL_PARCELA, VL_TITULO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = " & CD_Lancamento_Receber
                                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Abrir)
                                        Abrir = String.Empty

                                        ' Installments exist but are all settled, so the return
                                        ' value goes through the current account: one daily entry
                                        ' for the full invoice total, then an advance.
                                        If .RecordCount > 0 Then

                                            Dim Ds_Historico_CC_Devolucao As String = ""

                                            If IsNumeric(CD_Nota) Then
                                                Ds_Historico_CC_Devolucao = "Devolucao de Venda Lancamento Nr.: " & CD_Nota & ". Lancamento de Devolucao Outras Notas Nr. " & lbl_Cod.Text & " - Documento Nr.: " & txt_Documento.Text
                                            End If

                                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Caixa Diário."
                                            Application.DoEvents()

                                            Dim CD_Seq_Lanc_Devolucao As Long

                                            ' INSERT ... SELECT takes CD_FORNECEDOR from this
                                            ' purchase entry (CD_ENTRADA = lbl_Cod), writing one
                                            ' daily entry per matching row with origin 40. Dates
                                            ' go in as yyyy/MM/dd read with CONVERT style 102, the
                                            ' decimal comma of the total is replaced by a dot, and
                                            ' quotes in the description are doubled.
                                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS (CD_ENTIDADE,       CD_ENTRADA_COMPRA,       CD_CONTA_ENTRADA,       CD_EMPRESA,             CD_FILIAL,             CD_CONTA_CORRENTE,                      CD_USUARIO,             CD_USUARIOAT,           CD_HISTORICO,                CD_ORIGEM_DADOS, DT_LANCAMENTO,                                                                        DT_CONTABIL,                                                                               DS_OBS,          NR_DOCUMENTO,                 VL_ENTRADA)" & _
                                                "SELECT                                                             CD_FORNECEDOR, " & CLng(lbl_Cod.Text) & ", " & X_Conta_Contabil & ",  " & Codigo_Empresa & ", " & Codigo_Filial & ", " & CD_Conta_Corrente_Devolucao & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CD_Historico_Devolucao & ", 40,              CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), '" & Replace(Ds_Historico_CC_Devolucao, "'", "''") & "', " & CLng(txt_Documento.Text) & ", " & Replace(CDbl(ed_VlTotalNF.Text), ",", ".") & _
                                                    " FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA" & _
                                                    " WHERE CD_ENTRADA = " & CLng(lbl_Cod.Text))

                                            ' The identity read back for the daily-entry table is
                                            ' the key handed to the accounting procedure, so this
                                            ' call must follow the insert directly.
                                            CD_Seq_Lanc_Devolucao = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                                            If X_Contabilizar Then

                                                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamentos Contabeis - Devolução."
                                                Application.DoEvents()
                                                ' Accounting for the daily entry runs only when
                                                ' X_Contabilizar is set; the branch comes from
                                                ' txt_Filial.
                                                CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CD_Seq_Lanc_Devolucao & ", 2, " & CLng(txt_Filial.Text) & ", 1, 1")
                                            End If
                                            ' The first argument is empty here, so the advance is
                                            ' not linked to a cash launch, unlike the cash-entry
                                            ' path further down which passes CD_Lancamento_Cr.
                                            Call Gera_Adiantamento_Devolucao("", ed_VlTotalNF.Text, "", CD_Conta_Corrente_Devolucao, "", True)
                                        End If

                                    ElseIf X_Baixar_Financeira_Devolucao = True Then
                                        ' Open balances remain and write-off is enabled: the
                                        ' invoice total is applied to the open installments in
                                        ' query order until it is used up.
                                        Dim Cd_Item_Devolucao As String = ""
                                        ' The remaining amount is kept as a String and converted
                                        ' implicitly in each comparison and subtraction.
                                        Dim X_Vl_Pagamento As String = ed_VlTotalNF.Text
                                        Dim Vl_Saldo As String = "0"
                                        Dim Vl_Baixado_Caixa As String = "0"

                                        ' For the cash method, the sum of write-offs already
                                        ' recorded on this title is captured before the loop adds
                                        ' any; it later replaces the advance amount.
                                        Select Case Nr_Metodo_Adiantamento_Devolucao
                                            Case 1 'Caixa

                                                frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento Caixa."
                                                Application.DoEvents()
                                                Vl_Baixado_Caixa = Funcoes.Sum_Campo_Tabela("VL_PAGAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & CD_Lancamento_Receber)
                                                If Not IsNumeric(Vl_Baixado_Caixa) Then
                                                    Vl_Baixado_Caixa = "0"
                                                End If

                                        End Select

                                        ' Worked example: invoice total 150, open balances 100
                                        ' then 80. First installment: 150 >= 100, write-off 100,
                                        ' remaining 50. Second: 50 < 80, partial write-off 50,
                                        ' remaining 0. Any later installment fails the > 0 test,
                                        ' and Vl_Baixado ends at 150.
                                        While .EOF = False

                                            Dim Vl_Parcela As String = .Fields("VL_PARCELA").Value
                                            Vl_Saldo = .Fields("VL_SALDO").Value

                                            If X_Vl_Pagamento > 0 Then

                                                frm_Principal.st_Status.Text = "Aguarde ... Buscando Código Item Baixa."
                                                Application.DoEvents()
                                                ' CD_ITEM comes from Busca_MaxItem over existing
                                                ' write-offs of this title and installment, and is
                                                ' reused as the item argument of the accounting call
                                                ' below.
                                                Cd_Item_Devolucao = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & CD_Lancamento_Receber & " AND NR_PARCELA = " & .Fields("NR_PARCELA").Value)

                                                frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título Devolução."
                                                Application.DoEvents()

                                                ' Full settlement of the installment when the
                                                ' remaining amount covers its balance; otherwise a
                                                ' partial write-off of whatever is left.
                                                If CDbl(X_Vl_Pagamento) >= CDbl(Vl_Saldo) Then

                                                    ' Write-offs are marked with origin 41 and currency
                                                    ' 1; the payment date is the invoice issue date,
                                                    ' while registration and update dates come from the
                                                    ' server's GETDATE().
                                                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS" &
                                                                    "(    CD_LANCAMENTO,              NR_PARCELA,                         CD_ITEM,          CD_ENTRADA_COMPRA,       CD_EMPRESA,             CD_HISTORICO,                    CD_CONTA_CORRENTE,                  CD_ORIGEM_DADOS, CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" & vbCrLf &
                                                                    "VALUES                                                (" & CD_Lancamento_Receber & ", " & .Fields("NR_PARCELA").Value & ", " & Cd_Item_Devolucao & ", " & CLng(lbl_Cod.Text) & ", " & Codigo_Empresa & ", " & CD_Historico_Devolucao & ", " & CD_Conta_Corrente_Devolucao & ", 41,              1,    " & X_Conta_Contabil & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), GETDATE(),   GETDATE(),  " & Replace(CDbl(Vl_Saldo), ",", ".") & ")")

                                                    ' Vl_Baixado accumulates what this loop wrote off;
                                                    ' it is a String, so the Double sum is converted
                                                    ' back on assignment.
                                                    Vl_Baixado = CDbl(Vl_Baixado) + CDbl(Vl_Saldo)
                                                    X_Vl_Pagamento = X_Vl_Pagamento - Vl_Saldo
                                                Else
                                                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS" &
                                                                    "(    CD_LANCAMENTO,              NR_PARCELA,                         CD_ITEM,          CD_ENTRADA_COMPRA,       CD_EMPRESA,             CD_HISTORICO,                    CD_CONTA_CORRENTE,                  CD_ORIGEM_DADOS, CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO)" & vbCrLf &
                                                                    "VALUES                                                (" & CD_Lancamento_Receber & ", " & .Fields("NR_PARCELA").Value & ", " & Cd_Item_Devolucao & ", " & CLng(lbl_Cod.Text) & ", " & Codigo_Empresa & ", " & CD_Historico_Devolucao & ", " & CD_Conta_Corrente_Devolucao & ", 41,              1,    " & X_Conta_Contabil & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd") & "', 102), GETDATE(),   GETDATE(),  " & Replace(CDbl(X_Vl_Pagamento), ",", ".") & ")")

                                                    Vl_Baixado = CDbl(Vl_Baixado) + CDbl(X_Vl_Pagamento)
                                                    ' Zeroing the remainder stops any further write-offs
                                                    ' in this loop.
                                                    X_Vl_Pagamento = 0
                                                End If
                                                ' Set only after an insert has run; it gates the
                                                ' advance after the loop.
                                                XBaixou = True

                                            If X_Contabilizar Then

                                                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamentos Contabeis - Devolução."
                                                Application.DoEvents()

                                                ' Accounting is per installment and item: keyed on
                                                ' the sales invoice with type 9 when CD_Nota is
                                                ' numeric, otherwise on the receivable launch with
                                                ' type 6.
                                                If IsNumeric(CD_Nota) Then
                                                    CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CD_Nota & ", 9, " & CLng(txt_Filial.Text) & ", " & .Fields("NR_PARCELA").Value & ", " & Cd_Item_Devolucao)
                                                Else
                                                    CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CD_Lancamento_Receber & ", 6, " & CLng(txt_Filial.Text) & ", " & .Fields("NR_PARCELA").Value & ", " & Cd_Item_Devolucao)
                                                End If

                                            End If

                                            End If

                                            ' MoveNext runs for every row, including those skipped
                                            ' once the amount is used up, so the loop always
                                            ' reaches EOF.
                                            .MoveNext()
                                        End While

                                        ' Cash method: the advance amount becomes the write-off
                                        ' total captured before the loop, or 0 if there was none;
                                        ' for example 30 paid earlier and 150 written off now
                                        ' gives an advance of 30.
                                        Select Case Nr_Metodo_Adiantamento_Devolucao
                                            Case 1 'Caixa

                                                If Not IsNumeric(Vl_Baixado_Caixa) Then
                                                    Vl_Baixado_Caixa = 0
                                                End If

                                                If Vl_Baixado_Caixa > 0 Then
                                                    Vl_Baixado = Vl_Baixado_Caixa

                                                Else
                                                    Vl_Baixado = 0
                                                End If

                                                If Not IsNumeric(Vl_Baixado) Then
                                                    Vl_Baixado = "0"
                                                End If
                                        End Select

                                        ' The advance is generated only if some installment was
                                        ' written off and the resulting amount is positive.
                                        If XBaixou = True Then
                                            If Vl_Baixado > 0 Then
                                                Call Gera_Adiantamento_Devolucao("", Vl_Baixado, "", CD_Conta_Corrente_Devolucao, "", True)
                                            End If
                                        End If

                                    Else
                                        ' Open balances remain but write-off is disabled: the
                                        ' whole invoice total goes to the advance without touching
                                        ' the title.
                                        Call Gera_Adiantamento_Devolucao("", ed_VlTotalNF.Text, "", CD_Conta_Corrente_Devolucao, "", True)

                                    End If

                                    If .State = 1 Then
                                        .Close()
                                    End If

                                End With
                                Finally
                                    ' The Finally closes the recordset even when an insert or
                                    ' procedure call throws; the exception still reaches the outer
                                    ' Catch.
                                    If Tb_Temp.State = 1 Then Tb_Temp.Close()
                                End Try

                                Tb_Temp = Nothing

                            End If

                        End If
                    End If

                    ' Second path, independent of the receivable branch: the sales invoice may
                    ' also have a daily cash entry, and this runs whether or not anything was
                    ' posted above.
                    Dim CD_Lancamento_Cr As String = ""

                    If X_Transferencia_Financeira_Devolucao = True Then
                        Select Case X_Tipo_Devolucao
                            Case 5, 6
                                frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento Caixa."
                                Application.DoEvents()
                                ' Finds the daily entry linked to the sales invoice through
                                ' CD_NOTA_FATURAMENTO.
                                CD_Lancamento_Cr = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_NOTA_FATURAMENTO = " & CD_Nota, "", "")

                        End Select

                        If IsNumeric(CD_Lancamento_Cr) Then
                            Dim X_Conta_Contabil As String = Busca_Conta_Contabil()

                            If IsNumeric(CD_Conta_Corrente_Devolucao) And IsNumeric(CD_Historico_Devolucao) And IsNumeric(X_Conta_Contabil) Then
                                frm_Principal.st_Status.Text = "Aguarde... Abrindo Lançameto Caixa."
                                Application.DoEvents()

                                Dim Tb_Temp As New ADODB.Recordset
                                Dim Abrir As String = ""

                                With Tb_Temp
                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = 3

                                    ' Reads that cash entry; of its columns only VL_ENTRADA is
                                    ' used.
                                    Abrir = "SELECT CD_CONTA_CORRENTE, CD_HISTORICO, VL_ENTRADA FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = " & CD_Lancamento_Cr
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Abrir)
                                    Abrir = String.Empty

                                    If .RecordCount > 0 Then
                                        ' The cash launch code is passed as the first argument,
                                        ' linking the advance to that entry; type 1 takes the
                                        ' amount recorded on the entry, any other type the invoice
                                        ' total.
                                        If X_Tipo_Devolucao = 1 Then
                                            Call Gera_Adiantamento_Devolucao(CD_Lancamento_Cr, .Fields("VL_ENTRADA").Value, "", CD_Conta_Corrente_Devolucao, "", True)
                                        Else
                                            Call Gera_Adiantamento_Devolucao(CD_Lancamento_Cr, ed_VlTotalNF.Text, "", CD_Conta_Corrente_Devolucao, "", True)
                                        End If
                                    End If

                                    If .State = 1 Then
                                        .Close()
                                    End If

                                End With

                                Tb_Temp = Nothing

                            End If

                        End If

                    End If

                    If X_Transferencia_Financeira_Devolucao = True Then
                        ' Fallback: when the sales invoice has neither a receivable title nor a
                        ' cash entry, the invoice total still becomes an advance, provided the
                        ' return account, history and ledger codes are numeric.
                        If Not IsNumeric(CD_Lancamento_Receber) And Not IsNumeric(CD_Lancamento_Cr) Then
                            Dim X_Conta_Contabil As String = Busca_Conta_Contabil()

                            If IsNumeric(CD_Conta_Corrente_Devolucao) And IsNumeric(CD_Historico_Devolucao) And IsNumeric(X_Conta_Contabil) Then
                                Call Gera_Adiantamento_Devolucao("", ed_VlTotalNF.Text, "", CD_Conta_Corrente_Devolucao, "", True)
                            End If
                        End If
                    End If

            End Select
        Catch ex As Exception
            ' Errors are reported through Trata_Erros with this method's name and are not
            ' rethrown, so the caller carries on; inserts already executed are not undone by this
            ' method.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
