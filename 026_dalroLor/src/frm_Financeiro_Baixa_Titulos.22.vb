' Applies a customer's available advance-payment balance to the receivable installments selected
' for settlement on the "Contas a Receber" tab. Rows are walked in grid order, and the net advance
' balance is queried from TBL_ENTIDADES_ADIANTAMENTOS only when the customer code differs from the
' last processed row. Consecutive rows of the same customer share that balance, which shrinks as
' each installment consumes part of it. Each consumption is written back to the same table as an
' outflow row marked as a customer advance, so later balance queries include it. Status-bar
' messages with DoEvents report progress, and any exception closes the shared recordset and is
' passed to Trata_Erros.
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Baixa_Adiantamento()

        ' Starts as Nothing so the Catch block can hand it to Fechar_Recordset even when the
        ' failure happens before the recordset is created.
        Dim Rs_Adiantamento As ADODB.Recordset = Nothing

        Try

            ' The whole routine is gated by this flag; when it is False nothing is queried or
            ' inserted.
            If X_Permitir_Baixar_Adto = True Then

                Dim Vl_Adiantamento_Saida As String
                Dim Vl_Adiantamento_Entrada As String
                Dim Vl_Saldo_Adiantamento As String
                Dim Vl_Baixar_Adiantamento As String
                Dim Vl_Baixa_Nota As String
                Dim Cd_Conta_Adto As String
                Dim SQL As String
                Dim Cd_Cliente_Temp As String
                Dim Cd_Conta_Contabil_Adiantamento As String

                ' The tab caption drives both the empty-grid check below and the Select Case, so
                ' only the "Contas a Receber" caption leads to any work.
                Dim Tab_Selecionada As String = tab_Titulos.SelectedTab.Text

                ' With the receivables tab active and no rows in its grid, the method returns
                ' before any recordset is created.
                If Tab_Selecionada = "Contas a Receber" Then
                    If dgv_Contas_AReceber.RowCount <= 0 Then
                        Exit Sub
                    End If
                End If

                ' The amount variables are Strings, but assigning 0 and later comparing them with
                ' numbers relies on implicit conversion, so they must always hold numeric text.
                Vl_Adiantamento_Saida = 0
                Vl_Adiantamento_Entrada = 0
                Vl_Saldo_Adiantamento = 0
                Vl_Baixar_Adiantamento = 0
                Vl_Baixa_Nota = 0
                Cd_Conta_Adto = ""
                Cd_Cliente_Temp = ""
                Cd_Conta_Contabil_Adiantamento = ""

                ' DoEvents after each status message lets the status bar repaint while the loop
                ' keeps the UI thread busy.
                frm_Principal.st_Status.Text = "Aguarde... Verificando se o Existem Adiantamentos Financeiros."
                System.Windows.Forms.Application.DoEvents()

                ' One client-side recordset is reused for every query; client-side cursors make
                ' RecordCount available for the checks below.
                Rs_Adiantamento = New ADODB.Recordset
                With Rs_Adiantamento
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                SQL = ""

                Select Case tab_Titulos.SelectedTab.Text

                    Case "Contas a Receber"

                        ' Commits any pending checkbox edit in the grid so that the X_BAIXAR value
                        ' read in the loop reflects what the user just clicked.
                        dgv_Contas_AReceber.EndEdit()
                        Ds_Contas_AReceber.Tables(0).GetChanges()

                        ' Only rows with X_BAIXAR = 1 and _X_CHEQUE = 0 are processed; a null
                        ' X_BAIXAR is skipped before the comparison so it cannot fail.
                        For Linha = 0 To dgv_Contas_AReceber.RowCount - 1
                            If Not IsDBNull(dgv_Contas_AReceber.Rows(Linha).Cells("X_BAIXAR").Value) Then
                                If dgv_Contas_AReceber.Rows(Linha).Cells("X_BAIXAR").Value = 1 And
                                   dgv_Contas_AReceber.Rows(Linha).Cells("_X_CHEQUE").Value = 0 Then

                                    With Rs_Adiantamento

                                        ' The balance is recomputed only when the customer changes
                                        ' from the previously processed row. Rows of one customer
                                        ' must be adjacent to share a running balance, and a
                                        ' non-adjacent repeat re-queries the database, which by
                                        ' then includes the outflows inserted for that customer.
                                        If Not Cd_Cliente_Temp = Convert.ToString(dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value) Then

                                            Vl_Adiantamento_Saida = 0
                                            Vl_Adiantamento_Entrada = 0
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Saída."
                                            System.Windows.Forms.Application.DoEvents()

                                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                                .Close()
                                            End If
                                            ' When advances are not shown for all branches, the
                                            ' sums are limited to the current Codigo_Filial;
                                            ' otherwise every branch of Codigo_Empresa counts.
                                            If X_Exibir_Adiantamentos_Todas_Filiais = False Then
                                                ' Outflows are summed per current account, customer
                                                ' and advance flag, and HAVING keeps only this
                                                ' customer's customer-advance groups; when several
                                                ' accounts exist, only the first returned group is
                                                ' read.
                                                SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, " & 'SOMA DO VALOR DE SAÍDA
                                                      "CD_CONTA_CORRENTE_SAIDA " &
                                                      "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                                      "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                                                      "(CD_FILIAL = " & Codigo_Filial & ") " &
                                                      "GROUP BY CD_CONTA_CORRENTE_SAIDA, " &
                                                      "CD_ENTIDADE, " &
                                                      "X_ADTO_CLIENTE " &
                                                      "HAVING CD_ENTIDADE = " & dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value &
                                                      " AND X_ADTO_CLIENTE = 1 "
                                            Else
                                                SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, " & 'SOMA DO VALOR DE SAÍDA
                                                      "CD_CONTA_CORRENTE_SAIDA " &
                                                      "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                                      "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                                      "GROUP BY CD_CONTA_CORRENTE_SAIDA, " &
                                                      "CD_ENTIDADE, " &
                                                      "X_ADTO_CLIENTE " &
                                                      "HAVING CD_ENTIDADE = " & dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value &
                                                      " AND X_ADTO_CLIENTE = 1 "
                                            End If
                                            ' Opens the shared recordset with the SQL just built;
                                            ' SQL is cleared afterwards so the next query starts
                                            ' from an empty string.
                                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Adiantamento, SQL)
                                            SQL = String.Empty

                                            ' With no matching group the outflow total stays 0.
                                            If .RecordCount > 0 Then
                                                Vl_Adiantamento_Saida = .Fields("VL_SAIDA").Value
                                            End If

                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Entrada."
                                            System.Windows.Forms.Application.DoEvents()

                                            ' The recordset must be closed before reopening it
                                            ' with the inflow query; this inflow result stays open
                                            ' and is reused below for the account code.
                                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                                .Close()
                                            End If
                                            If X_Exibir_Adiantamentos_Todas_Filiais = False Then
                                                SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, " & 'SOMA DO VALOR DE ENTRADA
                                                      "CD_CONTA_CORRENTE_SAIDA " &
                                                      "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                                      "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                                                      "(CD_FILIAL = " & Codigo_Filial & ") " &
                                                      "GROUP BY CD_CONTA_CORRENTE_SAIDA, " &
                                                      "CD_ENTIDADE, " &
                                                      "X_ADTO_CLIENTE " &
                                                      "HAVING CD_ENTIDADE = " & dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value &
                                                      " AND X_ADTO_CLIENTE = 1"
                                            Else
                                                SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, " & 'SOMA DO VALOR DE ENTRADA
                                                      "CD_CONTA_CORRENTE_SAIDA " &
                                                      "FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                                      "WHERE (CD_EMPRESA = " & Codigo_Empresa & ") " &
                                                      "GROUP BY CD_CONTA_CORRENTE_SAIDA, " &
                                                      "CD_ENTIDADE, " &
                                                      "X_ADTO_CLIENTE " &
                                                      "HAVING CD_ENTIDADE = " & dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value &
                                                      " AND X_ADTO_CLIENTE = 1"
                                            End If
                                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Adiantamento, SQL)
                                            SQL = String.Empty

                                            ' With no matching group the inflow total stays 0.
                                            If .RecordCount > 0 Then
                                                Vl_Adiantamento_Entrada = .Fields("VL_ENTRADA").Value
                                            End If

                                            ' saldo do adiantamento do cliente
                                            Vl_Saldo_Adiantamento = Vl_Adiantamento_Entrada - Vl_Adiantamento_Saida
                                            ' Format "Standard" rounds to two decimals and adds
                                            ' group separators for the current culture, e.g.
                                            ' inflow 1500.456 minus outflow 300 gives "1,200.46"
                                            ' in en-US.
                                            Vl_Saldo_Adiantamento = Format(Vl_Saldo_Adiantamento, "Standard")

                                            ' If the formatted text cannot be read back as a
                                            ' number, the balance is forced to "0", which makes
                                            ' the row skip the check below.
                                            If Not IsNumeric(Vl_Saldo_Adiantamento) Then
                                                Vl_Saldo_Adiantamento = "0"
                                            End If
                                        End If

                                        ' Both tests together mean the balance must be strictly
                                        ' positive; a zero or negative balance leaves the row
                                        ' untouched.
                                        If Vl_Saldo_Adiantamento <> 0 AndAlso Vl_Saldo_Adiantamento > 0 Then

                                            ' The account comes from the current row of the last
                                            ' query opened, the inflow query for this customer,
                                            ' and is written as both the entry and exit account in
                                            ' the insert.
                                            Cd_Conta_Adto = .Fields("CD_CONTA_CORRENTE_SAIDA").Value
                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                            System.Windows.Forms.Application.DoEvents()

                                            If .RecordCount > 0 Then

                                                ' The accounting account is looked up only on the
                                                ' first row of a customer; later rows of the same
                                                ' customer reuse the value already found.
                                                If Not Cd_Cliente_Temp = Convert.ToString(dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value) Then
                                                    Cd_Conta_Contabil_Adiantamento = Busca_Conta_Contabil(dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value)

                                                End If

                                                ' A non-numeric accounting account stops the row
                                                ' from being settled, so customers without one get
                                                ' no advance applied.
                                                If IsNumeric(Cd_Conta_Contabil_Adiantamento) Then

                                                    ' The note amount restarts from the remaining
                                                    ' balance on every row. Any reduction made by the
                                                    ' subtraction further down only carries to later
                                                    ' rows through the balance variable.
                                                    Vl_Baixa_Nota = CDbl(Vl_Saldo_Adiantamento)

                                                    ' When the history code is not configured, the user
                                                    ' is warned and then the code is filled from
                                                    ' TBL_CONTABIL_HISTORICO using the filter
                                                    ' CD_HISTORICO > 0.
                                                    If Not IsNumeric(Cod_Historico_Adto) Then
                                                        MsgBox("Histórico de Adiantamentos não Configurado!" & vbNewLine &
                                                               "Verifique o Cadastro de Filiais." & vbNewLine &
                                                               "[Menu / Gerenciador Empresa / Cadastro de Filiais].",
                                                               MsgBoxStyle.Exclamation,
                                                               My.Application.Info.Title)
                                                        frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                                        System.Windows.Forms.Application.DoEvents()

                                                        Cod_Historico_Adto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")

                                                    End If

                                                    If Vl_Baixa_Nota > 0 Then

                                                        ' Chooses between consuming only the installment's
                                                        ' open balance and consuming the whole remaining
                                                        ' advance. Example: advance 500 and VL_SALDO 300
                                                        ' takes this branch and uses 300. Advance 200 and
                                                        ' VL_SALDO 300 takes the other branch and uses 200.
                                                        If CDbl(Vl_Baixa_Nota) > CDbl(dgv_Contas_AReceber.Rows(Linha).Cells("VL_SALDO").Value) Then

                                                            ' When the advance exceeds the installment, exactly
                                                            ' the installment's open amount is consumed, leaving
                                                            ' the rest of the advance for the customer's next
                                                            ' selected rows.
                                                            Vl_Baixar_Adiantamento = dgv_Contas_AReceber.Rows(Linha).Cells("VL_SALDO").Value
                                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                            System.Windows.Forms.Application.DoEvents()

                                                            'baixa o adiantamento total na nota
                                                            CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                                                       "    CD_ENTIDADE," &
                                                                       "                                                         CD_ITEM," &
                                                                       " NR_PARCELA," &
                                                                       "                                                             CD_CONTA_CORRENTE_ENTRADA," &
                                                                       "  CD_CONTA_CORRENTE_SAIDA," &
                                                                       "    CD_EMPRESA," &
                                                                       "             CD_FILIAL," &
                                                                       "             VL_SAIDA," &
                                                                       "                                  DT_LANCAMENTO," &
                                                                       "                                                                                CD_LCTO_CR," &
                                                                       "                                                              DS_REFERENTE," &
                                                                       "                                                                                       X_ADTO_CLIENTE)" &
                                                                       "VALUES" &
                                                                       "                                     (" & dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value & ", " &
                                                                                                                "1 ,  " & dgv_Contas_AReceber.Rows(Linha).Cells("NR_PARCELA").Value & "," &
                                                                                                                          Cd_Conta_Adto & ", " &
                                                                                                                          Cd_Conta_Adto & ", " &
                                                                                                                          Codigo_Empresa & ", " &
                                                                                                                          Codigo_Filial & ", " &
                                                                                                                          Replace(CDbl(Vl_Baixar_Adiantamento), ",", ".") & ", " &
                                                                                                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "', 102), " &
                                                                                                                          dgv_Contas_AReceber.Rows(Linha).Cells("_CD_LANCAMENTO").Value & ", " &
                                                                                                                          "'BAIXA DO ADTO NA NF NR.:" & Replace(Convert.ToString(dgv_Contas_AReceber.Rows(Linha).Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")
                                                        Else

                                                            'baixa o adiantamento parcial na nota
                                                            Vl_Baixar_Adiantamento = CDbl(Vl_Baixa_Nota)
                                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                            System.Windows.Forms.Application.DoEvents()

                                                            ' Same insert as the other branch, but VL_SAIDA is
                                                            ' the entire remaining advance, which is smaller
                                                            ' than or equal to the installment's open amount.
                                                            CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                                                   "    CD_ENTIDADE," &
                                                                   "                                                         CD_ITEM," &
                                                                   " NR_PARCELA," &
                                                                   "                                                             CD_CONTA_CORRENTE_ENTRADA," &
                                                                   "  CD_CONTA_CORRENTE_SAIDA," &
                                                                   "    CD_EMPRESA," &
                                                                   "             CD_FILIAL," &
                                                                   "             VL_SAIDA," &
                                                                   "                                  DT_LANCAMENTO," &
                                                                   "                                                                                CD_LCTO_CR," &
                                                                   "                                                              DS_REFERENTE," &
                                                                   "                                                                                       X_ADTO_CLIENTE)" &
                                                                   "VALUES" &
                                                                   "                                     (" & dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value & ", " &
                                                                                                            "1,   " & dgv_Contas_AReceber.Rows(Linha).Cells("NR_PARCELA").Value & "," &
                                                                                                                      Cd_Conta_Adto & ", " &
                                                                                                                      Cd_Conta_Adto & ", " &
                                                                                                                      Codigo_Empresa & ", " &
                                                                                                                      Codigo_Filial & ", " &
                                                                                                                      Replace(CDbl(Vl_Baixar_Adiantamento), ",", ".") & ", " &
                                                                                                      "CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "', 102), " &
                                                                                                      dgv_Contas_AReceber.Rows(Linha).Cells("_CD_LANCAMENTO").Value & ", " &
                                                                                                      "'BAIXA DO ADTO NA NF NR.:" & Replace(Convert.ToString(dgv_Contas_AReceber.Rows(Linha).Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")

                                                        End If

                                                        Vl_Baixa_Nota = CDbl(Vl_Baixa_Nota) - CDbl(Vl_Baixar_Adiantamento)
                                                        ' The running balance carries to the next row of the
                                                        ' same customer. Example: 500 − 300 leaves 200; a
                                                        ' next row of 150 leaves 50; a following row of 80
                                                        ' consumes 50 and leaves 0, so later rows are
                                                        ' skipped.
                                                        Vl_Saldo_Adiantamento = CDbl(Vl_Saldo_Adiantamento) - CDbl(Vl_Baixar_Adiantamento)

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End With

                                    ' Updated only for processed rows, so the change test compares
                                    ' against the last selected row rather than the previous grid
                                    ' row.
                                    Cd_Cliente_Temp = Convert.ToString(dgv_Contas_AReceber.Rows(Linha).Cells("CD_CLIENTE").Value)

                                End If

                            End If

                        Next Linha

                End Select

                ' Closing here also runs when the active tab was not "Contas a Receber" and no
                ' query was opened, hence the state check.
                If Rs_Adiantamento.State = ADODB.ObjectStateEnum.adStateOpen Then Rs_Adiantamento.Close()
                Rs_Adiantamento = Nothing

            End If

        Catch Ex As System.Exception
            ' The recordset is closed before reporting so an exception in the middle of the loop
            ' does not leave it open; the message includes the method name for context.
            Fechar_Recordset(Rs_Adiantamento)
            Trata_Erros(Ex.Message & vbNewLine &
                                "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
