' Imports payroll rows marked in the grid into the finance tables, either as daily cash-account
' entries or as payable titles with one installment, and can also split each entry's cost across
' cost centers. Importar_Folha first writes the grid's X_IMPORTAR checkboxes to the
' TMP_IMPORTAR_FOLHA_PAGAMENTO staging table and calls Carrega_Grid before it reads the selection
' again. It then checks the form fields through the shared ErrorProvider on frm_Principal, asks
' for confirmation and reads the configuration row. All inserts run inside one transaction, opened
' by Transacao_Iniciar and closed by Transacao_Finalizar. Any exception cancels the transaction,
' closes the recordset and passes the message to Trata_Erros, and GetCurrentMethod from the
' imported MethodBase supplies the method name for that report and for Abrir_RecordSet.
Imports System.Reflection.MethodBase

Partial Public Class frm_Importar_Folha_Pagamento
    Inherits Form

    ''' <summary>
    ''' Runs the whole import for the current grid. It returns with no message when the grid is
    ''' empty, and with a message when no row is marked, when a required field fails its check or
    ''' when the configuration is missing. It also returns when the user answers No. Rst is declared
    ''' outside the Try so the Catch block can still close it if a failure happens while it is open.
    ''' </summary>
    Private Sub Importar_Folha()
        Dim Rst As ADODB.Recordset = Nothing
        Try
            Dim ln_Faz_Desdobramento As Boolean = False

            ' An empty grid ends the method at once, before anything is written to the staging
            ' table or any message is shown.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            Dim ln_Linha As Integer = 0

            ' EndEdit commits a checkbox that is still being edited, so the cell's Value matches
            ' what the user sees before it is written to the database.
            If dgv_Pesquisa.IsCurrentCellDirty = True Or Ds_Pesquisa.HasChanges Then
                dgv_Pesquisa.EndEdit()
                Dim Cb As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim dsAtualizacao As DataTable = Ds_Pesquisa.Tables(0).GetChanges

                For ln_Linha = 0 To dgv_Pesquisa.RowCount - 1 Step 1
                    ' Writes the flag for every grid row, not only the changed ones.
                    ' Convert.ToInt32 turns True into 1 and False into 0, which are the values
                    ' stored in X_IMPORTAR for each CD_ID.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO SET X_IMPORTAR = " & Convert.ToInt32(dgv_Pesquisa.Rows(ln_Linha).Cells("X_IMPORTAR").Value) & " WHERE CD_ID = " & dgv_Pesquisa.Rows(ln_Linha).Cells("CD_ID").Value)
                Next
            End If

            ' Called whether or not anything was saved above, so the loop below always reads the
            ' grid after this call.
            Call Carrega_Grid()

            ' This only tests whether at least one row is marked; ln_Faz_Desdobramento becomes
            ' True on the first match and stays True.
            For ln_Linha = 0 To dgv_Pesquisa.RowCount - 1 Step 1
                If dgv_Pesquisa.Rows(ln_Linha).Cells("X_IMPORTAR").Value = True Then
                    ln_Faz_Desdobramento = True
                End If
            Next

            If ln_Faz_Desdobramento = False Then
                MsgBox("Nenhuma Informação a ser Importada!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Fills in a default description only when the box is blank, so text the user typed is
            ' kept. Index 0 of cmb_Padrao gives "ADIANTAMENTO FOLHA." and any other index gives
            ' "FOLHA.". The text becomes the start of every DS_REFERENTE written below.
            If Trim(txt_Referente.Text) = "" Then
                Select Case cmb_Padrao.SelectedIndex
                    Case 0
                        txt_Referente.Text = "ADIANTAMENTO FOLHA."
                    Case Else
                        txt_Referente.Text = "FOLHA."
                End Select
            End If

            ' DoEvents lets the status bar repaint before the checks run, because the whole import
            ' runs on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The cost split needs a numeric management account and cost center, because both go
            ' through CLng inside the split inserts.
            If X_Gerar_Desdobramentos.Checked Then
                If IsNumeric(txt_Conta_Gerencial.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Código da Conta Gerencial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                If IsNumeric(txt_Centro_Custo.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' When competence is blank and the due date parses, competence is filled as a
                ' two-digit month, a slash and a four-digit year taken from the due date. An
                ' invalid due date leaves it blank and is flagged below.
                If Trim(txt_DtCompetencia.Text) = "" AndAlso IsDate(txt_DtVencimento.Text) = True Then
                    txt_DtCompetencia.Text = Format(CDate(txt_DtVencimento.Text), "MM/yyyy")
                End If
            End If

            ' Branch, due date and configuration code are required in both modes. The
            ' configuration code is used with CLng in the SELECT below, and the branch code goes
            ' into every header insert.
            If IsNumeric(ed_Filial.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtVencimento.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(ed_Configuracao.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Configuracao, "Código da Configuração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Daily-entry mode also needs a current account and a history code, because the daily
            ' insert uses CLng on both with no NULL fallback. The payable insert writes NULL when
            ' the history code is blank.
            If rb_Lancamento_Diario.Checked = True Then
                If IsNumeric(txt_Conta_Corrente.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                If IsNumeric(txt_Historico.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The checks above only attach errors to the provider and do not leave the method.
            ' This single test decides whether to stop, so every failing field is flagged in one
            ' pass and focus goes to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' vbDefaultButton2 makes No the default button, so pressing Enter cancels the import.
            If MsgBox("ATENÇÃO..." & Chr(13) & "Confirma IMPORTAR " & cmb_Padrao.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Servidor."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' Called before any insert. The payable insert below formats Dt_Servidor_Login for its
            ' emission and entry dates.
            Call Busca_DataHora_Servidor(1)

            ' These hold the values of the current grid row during the loop. ln_Lancamento
            ' receives CD_FUNCIONARIO and is written as CD_ENTIDADE in a daily entry or as
            ' CD_FORNECEDOR in a payable title.
            Dim ln_Lancamento As Long = 0
            Dim ls_Funcionario As String = ""
            Dim ln_Credito As Double = 0
            Dim ln_Saldo As Double = 0
            Dim ls_IdConta As String
            Dim ls_Referente As String = ""
            Dim ls_DtVencimento As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configuracoes Importação Folha."
            Application.DoEvents()
            Rst = New ADODB.Recordset
            Dim Str_Sql As String = ""

            ' A client-side cursor lets ADO report a real RecordCount, which the payable-mode
            ' checks below need in order to tell whether a configuration row exists.
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Str_Sql = "SELECT CD_CARTEIRA, " &
                                "CD_FORMA_PAGAMENTO, " &
                                "CD_CONTA_CREDITO, " &
                                "CD_CONTA_DEBITO, " &
                                "CD_CONTA_GERENCIAL, " &
                                "CD_CENTRO_CUSTO, " &
                                "CD_HISTORICO " &
                              "FROM DBO.TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO " &
                              "WHERE CD_CONFIGURACAO = " & CLng(ed_Configuracao.Text)
                ' The recordset stays open through the whole row loop, because every payable
                ' insert reads CD_CARTEIRA and CD_FORMA_PAGAMENTO from its current row.
                Call Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, Rst, Str_Sql)
                Str_Sql = String.Empty

                ' The configuration is checked only in payable mode; daily-entry mode goes on even
                ' with no configuration row. Each early exit calls Transacao_Cancelar, ends the
                ' loading indicator, closes the recordset and clears Rst, so the Catch block finds
                ' nothing open.
                If rb_Contas_APagar.Checked Then
                    If .RecordCount > 0 Then
                        If Not IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                            Call Transacao_Cancelar(Me)
                            Call Loading_Fim(False)
                            MsgBox("Carteira não configurada!" & vbCrLf &
                               "Verifique as Configurações para Importação de Folha de Pagamento." & vbCrLf &
                               "[Menu / Financeiro / Importações / Folha de Pagamento - Configurações]", vbExclamation, My.Application.Info.Title)
                            .Close()
                            Rst = Nothing
                            Exit Sub
                        End If

                        If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) = False Then
                            Call Transacao_Cancelar(Me)
                            Call Loading_Fim(False)
                            MsgBox("Forma de Pagamento não configurada!" & vbCrLf &
                               "Verifique as Configurações para Importação de Folha de Pagamento." & vbCrLf &
                               "[Menu / Financeiro / Importações / Folha de Pagamento - Configurações]", vbExclamation, My.Application.Info.Title)
                            .Close()
                            Rst = Nothing
                            Exit Sub
                        End If
                    Else
                        Call Transacao_Cancelar(Me)
                        Call Loading_Fim(False)
                        MsgBox("Configurações de Folha de Pagamento não Configurada!" & vbCrLf &
                               "[Menu / Financeiro / Importações / Folha de Pagamento - Configurações]", vbExclamation, My.Application.Info.Title)
                        .Close()
                        Rst = Nothing
                        Exit Sub
                    End If
                End If

                ' There is no DoEvents here, so this text may not appear until the first per-row
                ' status update repaints the bar.
                frm_Principal.st_Status.Text = "Aguarde... Importando Dados."

                ' If the transaction cannot be started, the method closes the recordset and leaves
                ' with no message of its own and no inserts.
                If Transacao_Iniciar(Me) = False Then
                    .Close()
                    Rst = Nothing
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' ln_Id holds the identity of the last header row inserted. Installment and split
                ' inserts use it as CD_LANCAMENTO, so each split must come after its own header
                ' insert in the same iteration.
                Dim ln_Id As Long = 0

                For ln_Linha = 0 To dgv_Pesquisa.RowCount - 1 Step 1
                    ' Unmarked rows are skipped completely.
                    If dgv_Pesquisa.Rows(ln_Linha).Cells("X_IMPORTAR").Value = True Then
                        ln_Lancamento = dgv_Pesquisa.Rows(ln_Linha).Cells("CD_FUNCIONARIO").Value
                        ls_Funcionario = dgv_Pesquisa.Rows(ln_Linha).Cells("DS_FUNCIONARIO").Value
                        Dim ln_Adiantamento As Double = CDbl(dgv_Pesquisa.Rows(ln_Linha).Cells("VL_ADIANTAMENTO").Value)
                        ln_Credito = CDbl(dgv_Pesquisa.Rows(ln_Linha).Cells("VL_CREDITO").Value)
                        Dim ln_Debitos As Double = CDbl(dgv_Pesquisa.Rows(ln_Linha).Cells("VL_DEBITO").Value)
                        ln_Saldo = CDbl(dgv_Pesquisa.Rows(ln_Linha).Cells("VL_SALDO").Value)
                        ls_IdConta = dgv_Pesquisa.Rows(ln_Linha).Cells("CD_ID_CONTA").Value.ToString
                        ls_DtVencimento = dgv_Pesquisa.Rows(ln_Linha).Cells("DT_VENCIMENTO").Value.ToString
                        ' The description is the form text, then " : ", then the row's DS_RESUMO,
                        ' with single quotes doubled so the text fits inside a SQL string literal.
                        ls_Referente = Replace(txt_Referente.Text & " : " & dgv_Pesquisa.Rows(ln_Linha).Cells("DS_RESUMO").Value.ToString, "'", "''")

                        ' A row with an empty due date, or with the text 1900-01-01, uses the due
                        ' date typed on the form. CDate is applied to this value in every insert
                        ' below.
                        If ls_DtVencimento = "" Or ls_DtVencimento = "1900-01-01" Then
                            ls_DtVencimento = txt_DtVencimento.Text
                        End If

                        ' The two modes are tested one after the other rather than with Else, so
                        ' the radio buttons decide which header inserts run for each row.
                        If rb_Lancamento_Diario.Checked = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Importando Caixa Diário " & ls_Funcionario
                            Application.DoEvents()
                            ' NR_DOCUMENTO is the due date as month and year digits (MMyyyy), and
                            ' both entry and accounting dates are yyMMdd strings. The amount is
                            ' built from the Double's culture text: dots are removed, then commas
                            ' become dots. For example, 1234.5 shown as "1234,5" becomes "1234.5".
                            ' Blank debit, credit or management accounts are written as NULL.
                            ' DS_OBS records the credit value in "Standard" format.
                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " _
                               & "(    CD_ENTIDADE, " _
                               & "        NR_DOCUMENTO, " _
                               & "                                             CD_EMPRESA, " _
                               & "            CD_FILIAL, " _
                               & "                CD_CONTA_CORRENTE, " _
                               & "                 CD_CONTA_SAIDA, " _
                               & "                                                                    CD_CONTA_ENTRADA, " _
                               & "                                                                    CD_CONTA_GERENCIAL, " _
                               & "                                                                      CD_HISTORICO, " _
                               & "                 CD_USUARIO, " _
                               & "            CD_USUARIOAT, " _
                               & "           DT_LANCAMENTO, " _
                               & "                                                DT_CONTABIL, " _
                               & "                                               VL_SAIDA, " _
                               & "                                          DS_REFERENTE, " _
                               & "                   DS_ESPECIE, DS_OBS)" _
                               & "VALUES " _
                               & "                                                       (" & ln_Lancamento & ", " _
                               & Format(CDate(ls_DtVencimento), "MMyyyy") & ", " _
                               & Codigo_Empresa & ", " & CLng(ed_Filial.Text) & ", " & CLng(txt_Conta_Corrente.Text) & ", " & If(Trim(txt_Conta_Debito.Text) = "", "NULL", CStr(CLng(txt_Conta_Debito.Text))) & ", " _
                               & If(Trim(txt_Conta_Credito.Text) = "", "NULL", CStr(CLng(txt_Conta_Credito.Text))) & ", " & If(Trim(txt_Conta_Gerencial.Text) = "", "NULL", CStr(CLng(txt_Conta_Gerencial.Text))) & ", " _
                               & CLng(txt_Historico.Text) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & Format(CDate(ls_DtVencimento), "yyMMdd") & "' , " _
                               & " '" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                               & Replace(Replace(ln_Saldo, ".", ""), ",", ".") & ", " _
                               & "'" & ls_Referente & "', " _
                               & "'ADF',      'VL. CRÉDITO: " & Format(ln_Credito, "Standard") & "')")

                            ' The identity of the daily entry just inserted becomes the launch id
                            ' that the split rows below refer to.
                            ln_Id = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                            If X_Gerar_Desdobramentos.Checked = True Then
                                ' The numeric check is repeated here, so a blank or non-numeric
                                ' center or account skips the split and does not raise an error.
                                If IsNumeric(txt_Centro_Custo.Text) And
                                        IsNumeric(txt_Conta_Gerencial.Text) Then

                                    frm_Principal.st_Status.Text = "Aguarde... Desdobramento Caixa " & ls_Funcionario
                                    Application.DoEvents()

                                    ' When the typed cost center is listed in Centro_Folha, one
                                    ' split row is copied from each
                                    ' TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO row of this staging
                                    ' CD_ID, keeping its own center, value and CD_OBRA. The
                                    ' percentage is VL_CUSTO divided by the balance, times 100;
                                    ' for example, a cost of 500 on a balance of 2000 gives 25. A
                                    ' zero balance writes 0 instead, which avoids dividing by
                                    ' zero. Here the balance text only has its comma changed to a
                                    ' dot.
                                    If (From c In Centro_Folha Where c.Centro = txt_Centro_Custo.Text).Count > 0 Then
                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CUSTOS_DESDOBRADOS " _
                                       & "(CD_LANCAMENTO, " _
                                       & "     CD_ORIGEM, " _
                                       & "CD_ITEM, " _
                                       & " DS_NOME_FORMULARIO, " _
                                       & "   CD_USUARIO, " _
                                       & "      CD_USUARIOAT, " _
                                       & "         CD_EMPRESA, " _
                                       & "           CD_CENTRO_CUSTO, " _
                                       & "         DT_LANCAMENTO, " _
                                       & "                                               DT_COMPETENCIA, " _
                                       & "                 NR_PERCENTUAL, " _
                                       & "                                               VL_CUSTO, " _
                                       & "DT_ATUALIZACAO, " _
                                       & "DT_CADASTRO, CD_OBRA, " _
                                       & "   DT_PAGAMENTO, " _
                                       & "                                               CD_CONTA_GERENCIAL) " _
                                       & "SELECT " _
                                       & "                              " & ln_Id & ", " _
                                       & "5, " _
                                       & "        1, " _
                                       & "      'frm_Financeiro_Lancamentos_Diarios', " _
                                       & Codigo_Usuario & ", " _
                                       & Codigo_Usuario & ",  " _
                                       & Variaveis.Codigo_Empresa & ", " _
                                       & "CD_CENTRO_CUSTO, " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & "'" & Replace(txt_DtCompetencia.Text, "'", "''") & "', " _
                                       & If(ln_Saldo = 0, "0, ", "(VL_CUSTO / " & Replace(CStr(ln_Saldo), ",", ".") & ") * 100, ") _
                                       & "VL_CUSTO, " _
                                       & "GETDATE(), " _
                                       & "     GETDATE(), " _
                                       & "  CD_OBRA,  " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & CLng(txt_Conta_Gerencial.Text) & " " _
                                       & "FROM DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO " _
                                       & "WHERE CD_ID_FOLHA = " & dgv_Pesquisa.Rows(ln_Linha).Cells("CD_ID").Value)
                                    Else
                                        ' When the center is not in Centro_Folha, a single split
                                        ' row puts 100 percent of the balance on the typed cost
                                        ' center with no CD_OBRA. Both daily-entry variants use
                                        ' origin 5 and the same form name, so they differ only in
                                        ' how the split is spread.
                                        ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CUSTOS_DESDOBRADOS " _
                                       & "(    CD_LANCAMENTO, " _
                                       & "     CD_ORIGEM, " _
                                       & "CD_ITEM, " _
                                       & " DS_NOME_FORMULARIO, " _
                                       & "                     CD_USUARIO, " _
                                       & "            CD_USUARIOAT, " _
                                       & "           CD_EMPRESA, " _
                                       & "             CD_CENTRO_CUSTO, " _
                                       & "                  DT_LANCAMENTO, " _
                                       & "                                               DT_COMPETENCIA, " _
                                       & "                NR_PERCENTUAL, " _
                                       & "  VL_CUSTO, " _
                                       & "                                         DT_ATUALIZACAO, DT_CADASTRO, " _
                                       & "  DT_PAGAMENTO, " _
                                       & "                                               CD_CONTA_GERENCIAL) " _
                                       & "VALUES " _
                                       & "                            (" & ln_Id & ", " _
                                       & "5, " _
                                       & "        1, " _
                                       & "      'frm_Financeiro_Lancamentos_Diarios', " _
                                       & Codigo_Usuario & ", " _
                                       & Codigo_Usuario & ",  " _
                                       & Codigo_Empresa & ", " _
                                       & CLng(txt_Centro_Custo.Text) & ", " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & "'" & Replace(txt_DtCompetencia.Text, "'", "''") & "', 100, " _
                                       & "        " & Replace(Replace(ln_Saldo, ".", ""), ",", ".") & ", " _
                                       & "GETDATE(), " _
                                       & "     GETDATE(), " _
                                       & "  '" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & CLng(txt_Conta_Gerencial.Text) & ")")
                                    End If
                                End If
                            End If

                        End If

                        ' Payable mode writes a title header, one installment and, if asked, cost
                        ' splits for the same row.
                        If rb_Contas_APagar.Checked = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Importando Contas Pagar " & ls_Funcionario
                            Application.DoEvents()
                            ' Carteira and payment method come from the configuration recordset,
                            ' which was checked numeric above. Emission and entry dates come from
                            ' Dt_Servidor_Login and not from the due date. History, credit and
                            ' debit accounts become NULL when blank. Document number and amount
                            ' are built the same way as in the daily insert.
                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR " _
                               & "(    CD_FORNECEDOR, " _
                               & "      NR_DOCUMENTO, " _
                               & "                                             CD_EMPRESA, " _
                               & "            CD_FILIAL, " _
                               & "                 CD_CARTEIRA, " _
                               & "                         CD_FORMA_PAGAMENTO, " _
                               & "                        CD_HISTORICO, " _
                               & "                                                                CD_CONTA_CREDITO, " _
                               & "                                                                    CD_CONTA_DEBITO, " _
                               & "                                                                   CD_USUARIO, " _
                               & "            CD_USUARIOAT, " _
                               & "            DT_EMISSAO, " _
                               & "                                          DT_LANCAMENTO, " _
                               & "                                  DT_CADASTRO, DT_ATUALIZACAO, VL_TITULO, " _
                               & "                                             DS_REFERENTE,                DS_ESPECIE, DS_OBS) " _
                               & "VALUES " _
                               & "                                   (" & ln_Lancamento & ", " _
                               & Format(CDate(ls_DtVencimento), "MMyyyy") & ", " _
                               & Codigo_Empresa & ", " _
                               & CLng(ed_Filial.Text) & ", " _
                               & .Fields("CD_CARTEIRA").Value & ", " _
                               & .Fields("CD_FORMA_PAGAMENTO").Value & ", " _
                               & If(Trim(txt_Historico.Text) = "", "NULL", CStr(CLng(txt_Historico.Text))) & ", " _
                               & If(Trim(txt_Conta_Credito.Text) = "", "NULL", CStr(CLng(txt_Conta_Credito.Text))) & ", " _
                               & If(Trim(txt_Conta_Debito.Text) = "", "NULL", CStr(CLng(txt_Conta_Debito.Text))) & ", " _
                               & Codigo_Usuario & ", " _
                               & Codigo_Usuario & ", " _
                               & " '" & Format(CDate(Dt_Servidor_Login), "yyMMdd") & "', " _
                               & "'" & Format(CDate(Dt_Servidor_Login), "yyMMdd") & "', " _
                               & "GETDATE(), " _
                               & "  GETDATE(),  " _
                               & Replace(Replace(ln_Saldo, ".", ""), ",", ".") & ", '" _
                               & ls_Referente & "', " _
                               & "'ADF',      'VL. CRÉDITO: " & Format(ln_Credito, "Standard") & "')")

                            ' ln_Id now holds the new title's identity and replaces any earlier
                            ' value; the installment and splits below attach to this title.
                            ln_Id = Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

                            frm_Principal.st_Status.Text = "Aguarde... Importando Contas Pagar Parcelas " & ls_Funcionario
                            Application.DoEvents()
                            ' Each title gets exactly one installment (NR_PARCELA 1) for the full
                            ' balance, due on the row's resolved due date. The row's CD_ID_CONTA
                            ' is written raw when present and as NULL when it is blank or
                            ' whitespace.
                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " _
                               & "(    CD_LANCAMENTO, " _
                               & "         CD_USUARIO, " _
                               & "            CD_USUARIOAT, " _
                               & "      DT_CADASTRO, DT_ATUALIZACAO, NR_PARCELA, DT_VENCIMENTO, " _
                               & "                                             VL_PARCELA, " _
                               & "                                           CD_ID_CONTA_ANALISE_CREDITO_DDA) " _
                               & "VALUES" _
                               & "                                             (" & ln_Id & ", " _
                               & Codigo_Usuario & ", " _
                               & Codigo_Usuario & ", " _
                               & "GETDATE(), " _
                               & "  GETDATE(), " _
                               & "     1, " _
                               & "    '" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                               & "" & Replace(Replace(ln_Saldo, ".", ""), ",", ".") & ", " _
                               & IIf(String.IsNullOrWhiteSpace(ls_IdConta), "NULL", ls_IdConta) _
                               & ")")

                            ' There are four split variants: whether the center is in Centro_Folha
                            ' chooses between per-staging-cost rows and one 100 percent row.
                            ' X_Desdobrar_Custo_Parcela_CP chooses whether the split is tagged to
                            ' the title or to its installment. In every variant CD_LANCAMENTO is
                            ' the title's id.
                            If X_Gerar_Desdobramentos.Checked = True Then
                                If IsNumeric(txt_Centro_Custo.Text) = True And
                                        IsNumeric(txt_Conta_Gerencial.Text) = True Then
                                    If (From c In Centro_Folha Where c.Centro = txt_Centro_Custo.Text).Count > 0 Then
                                        ' With the flag off, splits are tagged origin 3 with the
                                        ' title form name and no installment number.
                                        If X_Desdobrar_Custo_Parcela_CP = False Then
                                            frm_Principal.st_Status.Text = "Aguarde... Desdobramento Contas Pagar " & ls_Funcionario
                                            Application.DoEvents()
                                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CUSTOS_DESDOBRADOS " _
                                       & "(    CD_LANCAMENTO, " _
                                       & "     CD_ORIGEM, " _
                                       & "CD_ITEM, " _
                                       & " DS_NOME_FORMULARIO, " _
                                       & "                CD_USUARIO, " _
                                       & "            CD_USUARIOAT, " _
                                       & "           CD_EMPRESA, " _
                                       & "        CD_CENTRO_CUSTO, " _
                                       & "     DT_LANCAMENTO, " _
                                       & "                                               DT_COMPETENCIA, " _
                                       & "                 NR_PERCENTUAL, " _
                                       & "                                               VL_CUSTO, " _
                                       & "DT_ATUALIZACAO, DT_CADASTRO, CD_OBRA, " _
                                       & "   DT_PAGAMENTO, " _
                                       & "                                               CD_CONTA_GERENCIAL) " _
                                       & "SELECT " _
                                       & "                              " & ln_Id & ", " _
                                       & "3, " _
                                       & "        1, " _
                                       & "      'frm_Financeiro_Titulos_APagar', " _
                                       & Codigo_Usuario & ", " _
                                       & Codigo_Usuario & ",  " _
                                       & Variaveis.Codigo_Empresa & ", " _
                                       & "CD_CENTRO_CUSTO, " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & "'" & Replace(txt_DtCompetencia.Text, "'", "''") & "', " _
                                       & If(ln_Saldo = 0, "0, ", "(VL_CUSTO / " & Replace(CStr(ln_Saldo), ",", ".") & ") * 100, ") _
                                       & "VL_CUSTO, " _
                                       & "GETDATE(), " _
                                       & "     GETDATE(), " _
                                       & "  CD_OBRA," _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & CLng(txt_Conta_Gerencial.Text) & " " _
                                       & "FROM DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO " _
                                       & "WHERE CD_ID_FOLHA = " & dgv_Pesquisa.Rows(ln_Linha).Cells("CD_ID").Value)
                                        Else
                                            ' With the flag on, splits are tagged origin 14 with
                                            ' the installment form name and NR_PARCELA 1, which
                                            ' matches the single installment inserted above.
                                            frm_Principal.st_Status.Text = "Aguarde... Desdobramento Contas Pagar " & ls_Funcionario
                                            Application.DoEvents()
                                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CUSTOS_DESDOBRADOS " _
                                       & "(    CD_LANCAMENTO, " _
                                       & "     CD_ORIGEM, " _
                                       & "CD_ITEM, NR_PARCELA, " _
                                       & " DS_NOME_FORMULARIO, " _
                                       & "                         CD_USUARIO, " _
                                       & "            CD_USUARIOAT, " _
                                       & "           CD_EMPRESA, " _
                                       & "        CD_CENTRO_CUSTO, " _
                                       & "     DT_LANCAMENTO, " _
                                       & "                                               DT_COMPETENCIA, " _
                                       & "                 NR_PERCENTUAL, " _
                                       & "                                               VL_CUSTO, " _
                                       & "DT_ATUALIZACAO, DT_CADASTRO, CD_OBRA, " _
                                       & "DT_PAGAMENTO, " _
                                       & "                                               CD_CONTA_GERENCIAL) " _
                                       & "SELECT " _
                                       & "                              " & ln_Id & ", " _
                                       & "14, " _
                                       & "       1, " _
                                       & "      1, " _
                                       & "         'frm_Financeiro_Titulos_APagar_Parcelas', " _
                                       & Codigo_Usuario & ", " _
                                       & Codigo_Usuario & ",  " _
                                       & Variaveis.Codigo_Empresa & ", " _
                                       & "CD_CENTRO_CUSTO, " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & "'" & Replace(txt_DtCompetencia.Text, "'", "''") & "', " _
                                       & If(ln_Saldo = 0, "0, ", "(VL_CUSTO / " & Replace(CStr(ln_Saldo), ",", ".") & ") * 100, ") _
                                       & "VL_CUSTO, " _
                                       & "GETDATE(), " _
                                       & "     GETDATE(), " _
                                       & "  CD_OBRA, " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & CLng(txt_Conta_Gerencial.Text) & " " _
                                       & "FROM DBO.TMP_IMPORTAR_FOLHA_PAGAMENTO_CUSTO " _
                                       & "WHERE CD_ID_FOLHA = " & dgv_Pesquisa.Rows(ln_Linha).Cells("CD_ID").Value)
                                        End If
                                    Else

                                        ' The typed center is not in Centro_Folha, so a single row
                                        ' carries the whole balance at 100 percent, tagged to the
                                        ' title as in the origin 3 variant above.
                                        If X_Desdobrar_Custo_Parcela_CP = False Then
                                            frm_Principal.st_Status.Text = "Aguarde... Desdobramento Contas Pagar " & ls_Funcionario
                                            Application.DoEvents()
                                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CUSTOS_DESDOBRADOS " _
                                       & "(    CD_LANCAMENTO, " _
                                       & "     CD_ORIGEM, " _
                                       & "CD_ITEM, " _
                                       & " DS_NOME_FORMULARIO, " _
                                       & "                CD_USUARIO, " _
                                       & "            CD_USUARIOAT, " _
                                       & "           CD_EMPRESA, " _
                                       & "             CD_CENTRO_CUSTO, " _
                                       & "                  DT_LANCAMENTO, " _
                                       & "                                               DT_COMPETENCIA, " _
                                       & "                NR_PERCENTUAL, " _
                                       & "  VL_CUSTO, " _
                                       & "                                         DT_ATUALIZACAO, DT_CADASTRO, " _
                                       & "   DT_PAGAMENTO, " _
                                       & "                                               CD_CONTA_GERENCIAL) " _
                                       & "VALUES " _
                                       & "                            (" & ln_Id & ", " _
                                       & "3, " _
                                       & "        1, " _
                                       & "      'frm_Financeiro_Titulos_APagar', " _
                                       & Codigo_Usuario & ", " _
                                       & Codigo_Usuario & ",  " _
                                       & Variaveis.Codigo_Empresa & ", " _
                                       & CLng(txt_Centro_Custo.Text) & ", " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & "'" & Replace(txt_DtCompetencia.Text, "'", "''") & "', 100, " _
                                       & "        " & Replace(Replace(ln_Saldo, ".", ""), ",", ".") & ", " _
                                       & "GETDATE(), " _
                                       & "     GETDATE(), " _
                                       & "  '" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & CLng(txt_Conta_Gerencial.Text) & ")")
                                        Else
                                            ' Single 100 percent row tagged to installment 1 with
                                            ' origin 14, for when splits are set to follow
                                            ' installments.
                                            frm_Principal.st_Status.Text = "Aguarde... Desdobramento Contas Pagar " & ls_Funcionario
                                            Application.DoEvents()
                                            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CUSTOS_DESDOBRADOS " _
                                       & "(    CD_LANCAMENTO, " _
                                       & "     CD_ORIGEM, " _
                                       & "CD_ITEM, " _
                                       & "NR_PARCELA, " _
                                       & " DS_NOME_FORMULARIO, " _
                                       & "                         CD_USUARIO, " _
                                       & "            CD_USUARIOAT, " _
                                       & "           CD_EMPRESA, " _
                                       & "             CD_CENTRO_CUSTO, " _
                                       & "                  DT_LANCAMENTO, " _
                                       & "                                               DT_COMPETENCIA, " _
                                       & "                NR_PERCENTUAL, " _
                                       & "  VL_CUSTO, " _
                                       & "                                         DT_ATUALIZACAO, DT_CADASTRO, " _
                                       & "    DT_PAGAMENTO, " _
                                       & "                                               CD_CONTA_GERENCIAL) " _
                                       & "VALUES " _
                                       & "                            (" & ln_Id & ", " _
                                       & "14, " _
                                       & "       1, " _
                                       & "      1, " _
                                       & "         'frm_Financeiro_Titulos_APagar_Parcelas', " _
                                       & Codigo_Usuario & ", " _
                                       & Codigo_Usuario & ",  " _
                                       & Variaveis.Codigo_Empresa & ", " _
                                       & CLng(txt_Centro_Custo.Text) & ", " _
                                       & "'" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & "'" & Replace(txt_DtCompetencia.Text, "'", "''") & "', 100, " _
                                       & "        " & Replace(Replace(ln_Saldo, ".", ""), ",", ".") & ", " _
                                       & "GETDATE(), " _
                                       & "     GETDATE(), " _
                                       & "  '" & Format(CDate(ls_DtVencimento), "yyMMdd") & "', " _
                                       & CLng(txt_Conta_Gerencial.Text) & ")")
                                        End If
                                    End If

                                End If
                            End If

                        End If
                    End If
                Next

                ' The configuration recordset is closed only after every row is processed, because
                ' the payable inserts read it on each pass.
                .Close()
                Rst = Nothing
            End With

            ' The loading indicator ends before the commit. If Transacao_Finalizar reports
            ' failure, the method leaves without the success message or the final status text.
            Call Loading_Fim(False)
            If Transacao_Finalizar(Me) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("IMPORTAÇÃO CONCLUÍDA COM SUCESSO.", vbInformation, My.Application.Info.Title)

        Catch ex As Exception
            ' The cancel is wrapped in its own Try so a failing rollback does not hide the
            ' original exception, which is still reported below.
            Try
                Call Transacao_Cancelar(Me)
            Catch

            End Try
            Call Loading_Fim(False)
            ' Rst may already be Nothing after an early exit, or still open if the failure
            ' happened inside the row loop. The State bit test closes it only when it is actually
            ' open.
            If Rst IsNot Nothing AndAlso (Rst.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then Rst.Close()
            ' The report adds the method name from GetCurrentMethod to the exception text, so the
            ' error names this routine as its source.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
