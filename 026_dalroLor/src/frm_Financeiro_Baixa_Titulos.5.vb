' Settles ("baixa") the titles ticked in the active grid tab, either receivables or payables,
' after checking the header fields, totaling the ticked rows, applying the payment-authorization
' list, asking the user to confirm and checking the per-user limit read from TBL_USUARIOS. Only
' then does it insert one row per ticked title into the matching baixas table through an ADODB
' recordset on CnBanco. For each inserted row it runs the credit-limit and accounting stored
' procedures and the cost-center split, as the global flags direct. The item number fetched for
' each row links the inserted baixa to those follow-up calls. It ends by settling advances and
' resending the search key.
Imports System.Data.OleDb
Imports System.Threading.Thread
Imports Microsoft.VisualBasic.FileIO
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.Filters.View.BuscaAvancada

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Exit Sub before the save loop leaves the database untouched. Once the loop starts,
    ''' each title is committed on its own, so a failure part-way leaves the earlier titles already
    ''' saved.
    ''' </summary>
    Private Sub cmd_Executa_Baixa_Click(sender As Object, e As EventArgs) Handles cmd_Executa_Baixa.Click

        Try

            Dim Valor_Total_Baixado As String
            Dim Trava_Alerta As Boolean
            Dim Msgm_Erro As String
            Dim Valor_Limite As String
            Dim Cod_Item As String
            Dim Centro_Custo As Centro_Custo_Baixa

            ' Every branch in this method is chosen by the tab caption text. If a caption matches
            ' neither case, the total stays zero and the method stops at the "Nenhum Título"
            ' message.
            Select Case tab_Titulos.SelectedTab.Text
                Case Is = "Contas a Receber"
                    ' EndEdit commits the cell being edited, so a checkbox the user has just
                    ' clicked counts as ticked. An empty grid ends the handler before any
                    ' validation.
                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()
                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub
                Case Is = "Contas a Pagar"
                    dgv_Contas_APagar.EndEdit()
                    Ds_Contas_APagar.Tables(0).GetChanges()
                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub
            End Select

            ' Setting the status text and calling DoEvents lets the label repaint before the
            ' checks run on the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A failed check only registers an ErrorProvider message and does not return. All
            ' missing fields are therefore flagged together, and the decision is taken once at the
            ' Verifica_ErrorProvider call.
            If Not IsNumeric(txt_Moeda.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '# Valida Historico
            If Not IsNumeric(txt_Historico.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código da Histórico Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '# Valida Conta Corrente
            If Not IsNumeric(txt_Conta_Corrente_Baixa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '# Campos Obrigatórios
            If Not IsDate(txt_DtRecebimento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Recebimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This extra check runs only when a fixed ledger account is set (Cod_Conta_Contabil >
            ' 0). It runs before Verifica_ErrorProvider, so its outcome is part of the same
            ' decision.
            If Cod_Conta_Contabil > 0 Then
                Verifica_Conta_CTB_Conta_Corrente()
            End If

            ' If any ErrorProvider message is active on the form, the user is warned,
            ' Seta_Foco_Erro moves focus to the flagged field, and nothing is written.
            If (Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' These three variables are reset here: the running total, the flag for a payment date
            ' earlier than the emission date, and the list of unauthorized titles.
            Valor_Total_Baixado = 0
            Trava_Alerta = False
            Msgm_Erro = ""

            Select Case tab_Titulos.SelectedTab.Text

                Case Is = "Contas a Receber"

                    dgv_Contas_AReceber.EndEdit()
                    Ds_Contas_AReceber.Tables(0).GetChanges()

                    ' Only rows with X_BAIXAR = 1 and _X_CHEQUE = 0 count, and a null tick cell is
                    ' skipped by the IsDBNull guard. Example: saldo 100, juros 2.50 and multa 2
                    ' add 104.50. A non-numeric juros or multa cell adds nothing.
                    For i As Integer = 0 To dgv_Contas_AReceber.RowCount - 1

                        If Not IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) Then
                            If dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(i).Cells("_X_CHEQUE").Value = 0 Then
                                ' A receipt date earlier than the title's DT_EMISSAO does not
                                ' block the baixa. It only switches the later confirmation to the
                                ' critical-date warning.
                                If CDate(txt_DtRecebimento.Text) < CDate(dgv_Contas_AReceber.Rows(i).Cells("DT_EMISSAO").Value) Then
                                    Trava_Alerta = True
                                End If

                                Valor_Total_Baixado += CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value)

                                If IsNumeric(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value) Then
                                    Valor_Total_Baixado += CDbl(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value)
                                End If
                                If IsNumeric(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value) Then
                                    Valor_Total_Baixado += CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value)
                                End If


                            End If
                        End If

                    Next

                Case Is = "Contas a Pagar"

                    dgv_Contas_APagar.EndEdit()
                    Ds_Contas_APagar.Tables(0).GetChanges()

                    '# Controle de Pagamento Não Autorizado
                    For i As Integer = 0 To dgv_Contas_APagar.RowCount - 1
                        ' Payables total VL_SALDO_CP alone, with no interest or fine. Cheque rows
                        ' are not excluded, and the emission-date comparison sets the same alert
                        ' flag.
                        If Not IsDBNull(dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value) Then
                            If dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value = 1 Then
                                If CDate(txt_DtRecebimento.Text) < CDate(dgv_Contas_APagar.Rows(i).Cells("DT_EMISSAO_CP").Value) Then
                                    Trava_Alerta = True
                                End If

                                '# Controle de Pagamento Não Autorizado
                                If X_Controle_Pagamento = True Then
                                    ' When X_Controle_Pagamento is on, each ticked title marked
                                    ' "NÃO" adds a line with its number, installment and due date.
                                    ' The header is written only with the first entry.
                                    If dgv_Contas_APagar.Rows(i).Cells("_X_AUTORIZADO_EXTENSO_CP").Value = "NÃO" Then
                                        If Trim(Msgm_Erro) = "" Then
                                            Msgm_Erro = "Relação de Títulos não Autorizados" & vbNewLine & vbNewLine
                                            Msgm_Erro = Msgm_Erro & "Título Nr.: " & dgv_Contas_APagar.Rows(i).Cells("NR_DOCUMENTO_CP").Value & " Parcela: " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value & " Vencimento: " & dgv_Contas_APagar.Rows(i).Cells("DT_VENCIMENTO_CP").Value & vbNewLine
                                        Else
                                            Msgm_Erro = Msgm_Erro & "Título Nr.: " & dgv_Contas_APagar.Rows(i).Cells("NR_DOCUMENTO_CP").Value & " Parcela: " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value & " Vencimento: " & dgv_Contas_APagar.Rows(i).Cells("DT_VENCIMENTO_CP").Value & vbNewLine
                                        End If
                                    End If
                                End If

                                Valor_Total_Baixado += CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value)
                            End If
                        End If
                    Next

            End Select

            '# Controle de Pagamento Não Autorizado
            If X_Controle_Pagamento = True Then
                ' A single unauthorized title aborts the whole baixa, even if the other ticked
                ' titles are authorized. This check comes before the zero-total check and the
                ' confirmation.
                If Trim(Msgm_Erro) <> "" Then
                    MsgBox(Msgm_Erro, vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' A total of zero or below means nothing usable is ticked, so the method stops before
            ' any confirmation or write.
            If Valor_Total_Baixado <= 0 Then
                MsgBox("Nenhum Título a Baixar.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' With the alert flag set, a critical dialog mentions the date problem and shows the
            ' total. Otherwise a plain question is asked with No as the default button. Format
            ' "Standard" shows two decimals with group separators. Answering No in either dialog
            ' writes nothing.
            If Trava_Alerta = True Then
                Select Case tab_Titulos.SelectedTab.Text
                    Case Is = "Contas a Receber"
                        If MsgBox("Existem Títulos com Data de Recebimento Anterior a Data de Emissão!" & vbNewLine & "Confirma Baixa dos Títulos?" & vbNewLine & vbNewLine & "Total Selecionado: " & Format(CDbl(Valor_Total_Baixado), "Standard"), vbYesNo + vbCritical, My.Application.Info.Title) = vbNo Then
                            Exit Sub
                        End If
                    Case Is = "Contas a Pagar"
                        If MsgBox("Existem Títulos com Data de Pagamento Anterior a Data de Emissão!" & vbNewLine & "Confirma Baixa dos Títulos?" & vbNewLine & vbNewLine & "Total Selecionado: " & Format(CDbl(Valor_Total_Baixado), "Standard"), vbYesNo + vbCritical, My.Application.Info.Title) = vbNo Then
                            Exit Sub
                        End If
                End Select
            Else
                If MsgBox("Confirma Baixa do Valor Total Selecionado de : " & Format(CDbl(Valor_Total_Baixado), "Standard"), vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            '# Verifica e Busca Valor Maximo Baixa de Títulos
            Valor_Limite = ""
            ' The limit is read from the logged user's row, from the CR or CP column depending on
            ' the tab. Only a positive limit is enforced, and only a limit strictly below the
            ' total blocks. Example: with a limit of 500, a total of 600 is refused and a total of
            ' 500 passes.
            Select Case tab_Titulos.SelectedTab.Text
                Case Is = "Contas a Receber"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Receber."
                    Application.DoEvents()
                    Valor_Limite = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
                    If Valor_Limite > 0 Then
                        If CDbl(Valor_Limite) < CDbl(Valor_Total_Baixado) Then
                            MsgBox("Valor do Recebimento Superior ao Limite Configurado para o Usuário!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                Case Is = "Contas a Pagar"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Pagar."
                    Application.DoEvents()
                    Valor_Limite = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
                    If Valor_Limite > 0 Then
                        If CDbl(Valor_Limite) < CDbl(Valor_Total_Baixado) Then
                            MsgBox("Valor do Pagamento Superior ao Limite Configurado para o Usuário!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
            End Select

            ' A single Centro_Custo instance is reused across rows. Every property is overwritten
            ' before each Desdobra_Centro_Custo_Baixa call, so no value carries over from one
            ' title to the next.
            Cod_Item = ""
            Centro_Custo = New Centro_Custo_Baixa
            Select Case tab_Titulos.SelectedTab.Text

                Case Is = "Contas a Receber"

                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

                    Dim i As Integer = 0
                    Dim Consulta_Sql As String
                    Dim Tabela As New ADODB.Recordset

                    ' A client-side cursor is used on the shared CnBanco connection. The same
                    ' recordset object is closed and reopened for every saved row.
                    Tabela.ActiveConnection = CnBanco
                    Tabela.CursorLocation = CursorLocationEnum.adUseClient

                    '# Inicia Animação de Processamento.
                    Loading_Inicia(False)

                    For i = 0 To dgv_Contas_AReceber.RowCount - 1

                        ' The selection rule is the same as in the totaling loop, and AndAlso
                        ' keeps a null tick cell from being compared. A ticked row whose VL_SALDO
                        ' is zero or below is counted in the total but skipped here.
                        If Not IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value) AndAlso (dgv_Contas_AReceber.Rows(i).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(i).Cells("_X_CHEQUE").Value = 0) Then

                            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                            Application.DoEvents()

                            With Tabela
                                If CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value) > 0 Then

                                    ' State 1 is adStateOpen, so a recordset left open by the
                                    ' previous row is closed before it is reopened.
                                    If Tabela.State = 1 Then Tabela.Close()

                                    '# Aciona Banco de Dados
                                    Consulta_Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_MOEDA, CD_ITEM, CD_ID, CD_EMPRESA, CD_HISTORICO, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_USUARIO_CONCILIACAO, DT_PAGAMENTO, DT_CONCILIACAO, DT_CONCILIACAO_SERVER, DT_CADASTRO, " & _
                                                   "DT_ATUALIZACAO, NR_CHEQUE, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, CD_CONTA_CONTABIL " & _
                                                   "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                                    ' The query only supplies the receivables baixas column set
                                    ' for AddNew. The new row reaches the database at Update.
                                    Tabela.Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Consulta_Sql = String.Empty

                                    '# Carrega Objeto para inserção
                                    .AddNew()

                                    ' The item number is looked up for this launch and installment
                                    ' only. The returned Cod_Item goes into CD_ITEM and is passed
                                    ' to SP_GERA_LIMITE_CREDITO, SP_CONTABIL_CONTABILIZAR and the
                                    ' cost-center split, so all of them refer to the same baixa.
                                    Cod_Item = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value)

                                    '# Dados da Baixa
                                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                                    .Fields("CD_LANCAMENTO").Value = dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value
                                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                    ' Currency, payment date, bank account and ledger history come
                                    ' from the form header and are the same for every title in
                                    ' this run.
                                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                                    .Fields("DT_PAGAMENTO").Value = txt_DtRecebimento.Text
                                    .Fields("CD_ITEM").Value = Cod_Item
                                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_Baixa.Text
                                    .Fields("CD_HISTORICO").Value = txt_Historico.Text
                                    ' A fixed ledger account applies to every row. Otherwise the
                                    ' account is looked up per row from the title's CD_CLIENTE.
                                    If Cod_Conta_Contabil > 0 Then
                                        .Fields("CD_CONTA_CONTABIL").Value = Cod_Conta_Contabil
                                    Else
                                        .Fields("CD_CONTA_CONTABIL").Value = Busca_Conta_Contabil(dgv_Contas_AReceber.Rows(i).Cells("CD_CLIENTE").Value)
                                    End If
                                    .Fields("NR_PARCELA").Value = dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value
                                    .Fields("VL_PAGAMENTO").Value = dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value
                                    ' VL_JURO stores interest and fine together. For example,
                                    ' juros 2.50 and multa 2 give 4.50, while VL_PAGAMENTO holds
                                    ' the saldo of 100, matching the 104.50 counted in the total.
                                    .Fields("VL_JURO").Value = If(IsNumeric(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value), CDbl(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value), 0) + If(IsNumeric(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value), CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value), 0)

                                    ' A numeric cheque number from the header is stored on every
                                    ' row of this run; otherwise NR_CHEQUE is written as a
                                    ' database null.
                                    If IsNumeric(txt_NrCheque.Text) Then
                                        .Fields("NR_CHEQUE").Value = txt_NrCheque.Text
                                    Else
                                        .Fields("NR_CHEQUE").Value = DBNull.Value
                                    End If
                                    ' Update runs before the stored procedures, so they run after
                                    ' the baixa row already exists.
                                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    .Update()

                                    ' After each saved receivable, and regardless of
                                    ' X_Contabilizar, SP_GERA_LIMITE_CREDITO is executed. It
                                    ' receives the launch, the literal 3, Cod_Item, the
                                    ' installment, the user and the client, concatenated into the
                                    ' command text.
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                                    Application.DoEvents()

                                    '# Gera Limite de Crédito
                                    CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value & ", 3, " & Cod_Item & ", " & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value & ", " & Codigo_Usuario & ", " & dgv_Contas_AReceber.Rows(i).Cells("CD_CLIENTE").Value)

                                    '# Parametro de Registros Contabeis.
                                    If X_Contabilizar = True Then

                                        ' Accounting entries are generated only when
                                        ' X_Contabilizar is True.
                                        frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                                        Application.DoEvents()

                                        'Caso Venha do Faturamento
                                        If IsDBNull(dgv_Contas_AReceber.Rows(i).Cells("CD_NOTA_FATURAMENTO").Value) Then
                                            ' Without CD_NOTA_FATURAMENTO, the launch code is
                                            ' passed with 6. With a note, the note code is passed
                                            ' with 9 instead. Both calls also pass the branch, the
                                            ' installment and Cod_Item.
                                            CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value & ", " & 6 & ", " & dgv_Contas_AReceber.Rows(i).Cells("CD_FILIAL").Value & ", " & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value & ", " & Cod_Item)
                                        Else
                                            CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & dgv_Contas_AReceber.Rows(i).Cells("CD_NOTA_FATURAMENTO").Value & ", " & 9 & ", " & dgv_Contas_AReceber.Rows(i).Cells("CD_FILIAL").Value & ", " & dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value & ", " & Cod_Item)
                                        End If

                                    End If

                                    ' The cost-center split runs only when
                                    ' Nr_Regime_Apuracao_Custo = 3. Receivables use origin 15 and
                                    ' take the receipt date as both emission date and posting
                                    ' date.
                                    If Nr_Regime_Apuracao_Custo = 3 Then
                                        Centro_Custo.CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text
                                        Centro_Custo.CD_ITEM_PARCELA = Cod_Item
                                        Centro_Custo.COD_LANCAMENTO = dgv_Contas_AReceber.Rows(i).Cells("_CD_LANCAMENTO").Value
                                        Centro_Custo.COD_ORIGEM = 15
                                        Centro_Custo.DT_EMISSAO = txt_DtRecebimento.Text
                                        Centro_Custo.DT_LANCAMENTO = txt_DtRecebimento.Text
                                        Centro_Custo.DT_VENCIMENTO = dgv_Contas_AReceber.Rows(i).Cells("DT_VENCIMENTO").Value
                                        Centro_Custo.NR_PARCELA = dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELA").Value
                                        Centro_Custo.NR_PARCELAS = dgv_Contas_AReceber.Rows(i).Cells("NR_PARCELAS").Value
                                        ' VL_BAIXA repeats the total formula: saldo plus juros
                                        ' plus multa, which gives 104.50 in the example above.
                                        ' VL_PARCELA carries the installment's own value from the
                                        ' grid.
                                        Centro_Custo.VL_BAIXA = dgv_Contas_AReceber.Rows(i).Cells("VL_SALDO").Value + If(IsNumeric(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value), CDbl(dgv_Contas_AReceber.Rows(i).Cells("_VL_JUROS_MENSAL").Value), 0) + If(IsNumeric(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value), CDbl(dgv_Contas_AReceber.Rows(i).Cells("VL_MULTA_MENSAL").Value), 0)
                                        Centro_Custo.VL_PARCELA = dgv_Contas_AReceber.Rows(i).Cells("VL_PARCELA").Value
                                        Desdobra_Centro_Custo_Baixa(Centro_Custo)
                                    End If

                                End If
                            End With
                        End If
                    Next

                    ' The recordset is closed and the loading animation ends after the loop. An
                    ' exception inside the loop jumps to Catch and skips both.
                    If Tabela.State = 1 Then Tabela.Close()

                    '# Encerra Animação de Processamento.
                    Loading_Fim(False)

                ' Payables follow the receivables flow but use the _CP columns and the APAGAR
                ' baixas table. They differ in four ways: there is no cheque filter, no
                ' credit-limit procedure, no interest or fine, and the accounting call uses one
                ' fixed code.
                Case Is = "Contas a Pagar"

                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub

                    Dim i As Integer = 0
                    Dim Consulta_Sql As String
                    Dim Tabela As New ADODB.Recordset

                    Tabela.ActiveConnection = CnBanco
                    Tabela.CursorLocation = CursorLocationEnum.adUseClient

                    '# Inicia Animação de Processamento.
                    Loading_Inicia(False)

                    dgv_Contas_APagar.EndEdit()
                    Ds_Contas_APagar.Tables(0).GetChanges()

                    For i = 0 To dgv_Contas_APagar.RowCount - 1

                        ' Only X_BAIXAR_CP = 1 is required here, and a null tick cell is skipped
                        ' first.
                        If Not IsDBNull(dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value) Then
                            If dgv_Contas_APagar.Rows(i).Cells("X_BAIXAR_CP").Value = 1 Then

                                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                                Application.DoEvents()

                                With Tabela
                                    ' A ticked payable with VL_SALDO_CP of zero or below is
                                    ' counted in the total but not saved.
                                    If CDbl(dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value) > 0 Then

                                        If Tabela.State = 1 Then Tabela.Close()

                                        '# Aciona Banco de Dados
                                        Consulta_Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_MOEDA, CD_ITEM, CD_ID, CD_EMPRESA, CD_HISTORICO, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_USUARIO_CONCILIACAO, DT_PAGAMENTO, DT_CONCILIACAO, DT_CONCILIACAO_SERVER, DT_CADASTRO, " & _
                                                       "DT_ATUALIZACAO, NR_CHEQUE, VL_PAGAMENTO, VL_JURO, VL_DESCONTO, VL_VARIACAO, CD_CONTA_CONTABIL " & _
                                                       "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                                        ' The query only supplies the payables baixas column set
                                        ' for AddNew. The row is written at Update.
                                        Tabela.Open(Consulta_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                        Consulta_Sql = String.Empty

                                        '# Carrega Objeto para inserção
                                        .AddNew()

                                        ' The item number is scoped to this payable launch and
                                        ' installment, and is reused below for the accounting call
                                        ' and the cost-center split.
                                        Cod_Item = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "CD_LANCAMENTO = " & dgv_Contas_APagar.Rows(i).Cells("_CD_LANCAMENTO_CP").Value & " AND NR_PARCELA = " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value)

                                        '# Dados da Baixa
                                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                                        .Fields("CD_LANCAMENTO").Value = dgv_Contas_APagar.Rows(i).Cells("_CD_LANCAMENTO_CP").Value
                                        .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                        .Fields("CD_MOEDA").Value = txt_Moeda.Text
                                        .Fields("DT_PAGAMENTO").Value = txt_DtRecebimento.Text
                                        .Fields("CD_ITEM").Value = Cod_Item
                                        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                        .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_Baixa.Text
                                        .Fields("CD_HISTORICO").Value = txt_Historico.Text
                                        If Cod_Conta_Contabil > 0 Then
                                            .Fields("CD_CONTA_CONTABIL").Value = Cod_Conta_Contabil
                                        Else
                                            ' Without a fixed ledger account, the account is
                                            ' looked up from the title's supplier code.
                                            .Fields("CD_CONTA_CONTABIL").Value = Busca_Conta_Contabil(dgv_Contas_APagar.Rows(i).Cells("CD_FORNECEDOR_CP").Value)
                                        End If
                                        .Fields("NR_PARCELA").Value = dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value
                                        ' Only the saldo is stored as VL_PAGAMENTO, and VL_JURO is
                                        ' not set for payables.
                                        .Fields("VL_PAGAMENTO").Value = dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value

                                        If IsNumeric(txt_NrCheque.Text) Then
                                            .Fields("NR_CHEQUE").Value = txt_NrCheque.Text
                                        Else
                                            .Fields("NR_CHEQUE").Value = DBNull.Value
                                        End If
                                        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                        .Update()

                                        '# Parametro de Registros Contabeis
                                        If X_Contabilizar = True Then
                                            frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                                            Application.DoEvents()
                                            ' Payable accounting always passes the launch code
                                            ' with 5, plus the branch, the installment and
                                            ' Cod_Item.
                                            CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & dgv_Contas_APagar.Rows(i).Cells("_CD_LANCAMENTO_CP").Value & ", " & 5 & ", " & dgv_Contas_APagar.Rows(i).Cells("CD_FILIAL_CP").Value & ", " & dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value & ", " & Cod_Item)
                                        End If


                                        If Nr_Regime_Apuracao_Custo = 3 Then
                                            Centro_Custo.CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text
                                            Centro_Custo.CD_ITEM_PARCELA = Cod_Item
                                            Centro_Custo.COD_LANCAMENTO = dgv_Contas_APagar.Rows(i).Cells("_CD_LANCAMENTO_CP").Value
                                            ' Payables use origin 14, and VL_BAIXA is the saldo
                                            ' alone.
                                            Centro_Custo.COD_ORIGEM = 14
                                            Centro_Custo.DT_EMISSAO = txt_DtRecebimento.Text
                                            Centro_Custo.DT_LANCAMENTO = txt_DtRecebimento.Text
                                            Centro_Custo.DT_VENCIMENTO = dgv_Contas_APagar.Rows(i).Cells("DT_VENCIMENTO_CP").Value
                                            Centro_Custo.NR_PARCELA = dgv_Contas_APagar.Rows(i).Cells("NR_PARCELA_CP").Value
                                            Centro_Custo.NR_PARCELAS = dgv_Contas_APagar.Rows(i).Cells("NR_PARCELAS_CP").Value
                                            Centro_Custo.VL_BAIXA = dgv_Contas_APagar.Rows(i).Cells("VL_SALDO_CP").Value
                                            Centro_Custo.VL_PARCELA = dgv_Contas_APagar.Rows(i).Cells("VL_PARCELA_CP").Value
                                            Desdobra_Centro_Custo_Baixa(Centro_Custo)
                                        End If

                                    End If
                                End With
                            End If
                        End If

                    Next

                    ' The recordset is closed and the animation ends once every payable row has
                    ' been processed.
                    If Tabela.State = 1 Then Tabela.Close()

                    '# Encerra Animação de Processamento.
                    Loading_Fim(False)

            End Select

            ' On the receivables tab, advances are settled only when cmb_Baixa_Adto_Cliente has
            ' index 1 selected. On any other tab, Gerar_Baixa_Adiantamento is always called.
            Select Case tab_Titulos.SelectedTab.Text
                Case Is = "Contas a Receber"
                    If cmb_Baixa_Adto_Cliente.SelectedIndex = 1 Then
                        '# Gerar Baixa de Adiantamentos Clientes
                        Gerar_Baixa_Adiantamento()
                    End If
                Case Else
                    '# Gerar Baixa de Adiantamentos Fornecedores
                    Gerar_Baixa_Adiantamento()
            End Select

            ' This message appears only when the loop finishes without an exception.
            MsgBox("Titulos Selecionados Baixados com Sucesso.", vbInformation + vbOKOnly, My.Application.Info.Title)

            ' The key name returned by Busca_Descricao_Tecla for Cd_Pesquisar is wrapped in
            ' braces, the SendKeys form for named keys, and sent to the active window.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Any exception is reported through Trata_Erros with the current method name. Nothing
            ' is rolled back here, so baixa rows already saved stay in the database.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
