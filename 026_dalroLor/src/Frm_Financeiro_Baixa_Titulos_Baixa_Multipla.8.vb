' Settles several selected titles at once, either receivables or payables depending on the
' selected tab, and splits each title's balance across the items of the settlement model held in
' ModeloBaixa. Each model item is handled in Cd_Item order. Its currency, bank account, history
' and accounting account codes are loaded into the form's text boxes and validated. The total is
' checked, the user confirms it, and the per-user limit is enforced. Then one settlement row is
' inserted per grid title with a positive balance, followed by credit-limit, accounting and
' cost-centre calls. The form fields, ModeloBaixa.ItemAtual, the CnBanco connection, the Transacao
' flag and the running total ValorBaixadoAnterior are shared by every pass. Each model item is
' committed in its own transaction before the next one starts.
Imports ADODB

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits Form

    ''' <summary>
    ''' Runs the whole settlement from the date prompt to disposing the form. Every early stop is an
    ''' Exit Sub that leaves the form open, and none of these stops shows the final success message.
    ''' Only a run that gets through every model item disposes the form.
    ''' </summary>
    Private Sub Baixar_Titulos_Via_Modelo_Baixa()
        ' True only between BeginTrans and CommitTrans for the current model item. The Catch block
        ' reads it so that RollbackTrans is called only when a transaction is actually open.
        Dim Transacao As Boolean = False
        Try
            ' obj and ce stand in for the sender and event arguments when the Validating handlers
            ' are called directly below. The same CancelEventArgs instance is shared by all four
            ' calls, and its Cancel flag is never read here. Validation failures therefore show up
            ' only through the error provider marks checked further down.
            Dim obj As New Object
            Dim ce As System.ComponentModel.CancelEventArgs = New System.ComponentModel.CancelEventArgs
            ' Holds the CD_ITEM value of the settlement row most recently inserted. The same value
            ' is passed to the stored procedures and to the cost-centre split for that row, so
            ' they refer to the row just written.
            Dim CdItem_Baixa As String = ""
            Dim Entrada As Object
            ' The prompt starts with the field's current text, and the answer replaces that text.
            ' A cancelled or blank answer leaves an empty string, which fails the IsDate check
            ' below and marks the date field as an error.
            Entrada = InputBox("Informe a data do Recebimento: ", "Data de Recebimento", txt_DtRecebimento.Text)
            txt_DtRecebimento.Text = Entrada
            ' Running total of the amounts already settled by earlier model items. It is added
            ' only when X_Modelo_Baixa_Titulo is set, and it is used solely in the per-user limit
            ' check. For example, if the first item settled 600 and the second totals 500, the
            ' limit is tested against 1100.
            Dim ValorBaixadoAnterior As Double = 0
            ' OrderBy(...).ToList() produces an ordered copy of the items. The loop therefore runs
            ' in ascending Cd_Item order, independent of the order in which the items were stored.
            For Each ModelBx As Modelo_Baixa_Titulo_Itens In ModeloBaixa.Itens.OrderBy(Function(x) x.Cd_Item).ToList()
                ' Each code from the model item is written into its text box, and the matching
                ' Validating handler is then called directly. This applies the same lookups and
                ' error marks as manual entry, before the required-field checks that follow.
                txt_Moeda.Text = ModelBx.Cd_Moeda
                txt_Moeda_Validating(obj, ce)
                txt_Conta_Corrente_Baixa.Text = ModelBx.Cd_Conta_Corrente
                txt_Conta_Corrente_Baixa_Validating(obj, ce)
                txt_Historico.Text = ModelBx.Cd_Historico
                txt_Historico_Validating(obj, ce)
                txt_Conta_CTB.Text = ModelBx.Cd_Conta_Contabil
                txt_Conta_CTB_Validating(obj, ce)
                ' These checks only set error marks and do not leave. Leaving happens once, at the
                ' Verifica_ErrorProvider check, so every missing field is marked before the user
                ' is told.
                If Not IsNumeric(txt_Moeda.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsNumeric(txt_Historico.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código da Histórico Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsNumeric(txt_Conta_Corrente_Baixa.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "Código da Conta Corrente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsDate(txt_DtRecebimento.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Recebimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
                ' A True result ends the run here without any message being shown by this method.
                ' Because this runs inside the item loop, items already committed stay saved.
                If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, txt_DtRecebimento.Text) Then Exit Sub
                ' The account consistency check runs before the error-provider test, so any mark
                ' it sets is caught by that test.
                If Cod_Conta_Contabil > 0 Then
                    Call Verifica_Conta_CTB_Conta_Corrente()
                End If
                ' On any remaining error mark, the user is warned, focus moves to the first marked
                ' control and the run stops. Since this runs for every model item, a bad code on a
                ' later item stops the run after earlier items have been committed.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If
                ' A False result from the date-window check stops the run. Nothing has been
                ' written for the current item at this point.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtRecebimento.Text) Then
                    Exit Sub
                End If
                ' This test compares the combo's text with "Sim". The later call to
                ' Gerar_Baixa_Adiantamento uses SelectedIndex = 1 instead.
                If cmb_Baixa_Adto_Cliente.Text = "Sim" Then
                    If X_Permitir_Baixar_Adto And CDbl(lbl_VlSaldo_Total_Selecionado.Text) > 0 Then
                        Dim Campo_Valor As String = String.Empty
                        ' Campo_Valor starts empty, and the message converts it with CDbl. A True
                        ' result is therefore expected to come with Campo_Valor filled with the
                        ' advance amount.
                        If Valor_Adto_Inferior(Campo_Valor) Then
                            MsgBox("Valor de Adiantamento é Menor que o Valor Total dos Títulos." & vbNewLine & "Valor de Adiantamento: R$ " & Format(CDbl(Campo_Valor), "standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                End If
                ' These totals are declared inside the item loop with an initializer, so they
                ' restart at zero for each model item. The user limit below also adds the totals
                ' of earlier model items, kept in ValorBaixadoAnterior.
                Dim ValorBaixado As String = CStr(0)
                ' The running totals are kept as strings and converted with CDbl and CStr on each
                ' addition. Parsing and formatting therefore follow the current culture's number
                ' format.
                Dim ValorDesconto As String = CStr(0)
                ' Set when any title's emission date is later than the chosen date. It decides
                ' which confirmation prompt is shown below.
                Dim DataEmissao As Boolean = False
                ' Collects the payable titles marked "NÃO" in X_AUTORIZADO_EXTENSO. A non-empty
                ' list stops the run before anything is written.
                Dim ListaRetorno As String = ""
                ' This check is informational only. The scan stops at the first title with a
                ' non-empty situation, shows a notice and carries on. Because it sits inside the
                ' item loop, the notice can appear once per model item.
                If tab_Principal.SelectedTab.Text = "Contas a Receber" Then
                    If X_Exibe_Situacao_Baixa_Titulo Then
                        Dim TemSituacao As Boolean = False
                        Dim titulo As String = String.Empty
                        For i As Integer = 0 To dgv_Titulos.RowCount - 1
                            Dim situacao As String = Get_Situacao_Titulo_Financeiro(Me, dgv_Titulos.Rows(i).Cells("CD_Lancamento").Value, dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value)
                            If situacao <> "" Then
                                TemSituacao = True
                                Exit For
                            End If
                        Next
                        If TemSituacao Then
                            MsgBox("ATENÇÃO! " & vbNewLine & "EXISTE(M) TÍTULO(S) COM SITUAÇÃO VINCULADA", MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If
                End If
                Select Case tab_Principal.SelectedTab.Text
                    Case "Contas a Receber"
                        For i As Integer = 0 To dgv_Titulos.RowCount - 1
                            ' calcularPrBaixa is given this row's VL_SALDO and carregarItemAtual
                            ' then selects the current model item. The pair is repeated for every
                            ' row before ItemAtual.Vl_ABaixar is read, so the value relates to
                            ' this row and this item.
                            Call ModeloBaixa.calcularPrBaixa(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value)
                            Call ModeloBaixa.carregarItemAtual(ModelBx.Cd_Item)
                            If CDate(txt_DtRecebimento.Text) < CDate(dgv_Titulos.Rows(i).Cells("DT_EMISSAO").Value) Then
                                DataEmissao = True
                            End If
                            ' With X_Modelo_Baixa_Titulo set, only this item's share of each row
                            ' is totalled. Without it, each model item totals the full
                            ' VL_SALDO_TOTAL of every row.
                            If X_Modelo_Baixa_Titulo Then
                                ValorBaixado = CStr(CDbl(ValorBaixado) + ModeloBaixa.ItemAtual.Vl_ABaixar)
                            Else
                                ValorBaixado = CStr(CDbl(ValorBaixado) + CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value))
                            End If

                            ' This agreement discount is estimated for the notice only. A title
                            ' with VL_SALDO_TOTAL 200 and PR_DESCONTO_CONVENIO_ENTIDADE 5 adds 10.
                            ' The stored discount is recomputed per row when saving, and payables
                            ' never add this discount.
                            If CDbl(dgv_Titulos.Rows(i).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) > 0 Then
                                ValorDesconto = CStr(CDbl(ValorDesconto) + ((CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value) * (CDbl(dgv_Titulos.Rows(i).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) / 100))))
                            End If
                        Next
                    Case "Contas a Pagar"
                        For i As Integer = 0 To dgv_Titulos.RowCount - 1
                            Call ModeloBaixa.calcularPrBaixa(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value)
                            Call ModeloBaixa.carregarItemAtual(ModelBx.Cd_Item)
                            If CDate(txt_DtRecebimento.Text) < CDate(dgv_Titulos.Rows(i).Cells("DT_EMISSAO").Value) Then
                                DataEmissao = True
                            End If
                            ' The header is added only when the list is still empty. Each
                            ' unauthorized title then contributes one line with its document
                            ' number, installment and due date.
                            If X_Controle_Pagamento Then
                                If dgv_Titulos.Rows(i).Cells("X_AUTORIZADO_EXTENSO").Value = "NÃO" Then
                                    If Trim(ListaRetorno) = "" Then
                                        ListaRetorno = "Relação de Títulos não Autorizados" & vbNewLine & vbNewLine
                                        ListaRetorno = ListaRetorno & "Título Nr.: " & dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value & " Parcela: " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & " Vencimento: " & dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value & vbNewLine
                                    Else
                                        ListaRetorno = ListaRetorno & "Título Nr.: " & dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value & " Parcela: " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & " Vencimento: " & dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value & vbNewLine
                                    End If
                                End If
                            End If
                            If X_Modelo_Baixa_Titulo Then
                                Call ModeloBaixa.carregarItemAtual(ModelBx.Cd_Item)
                                ValorBaixado = CStr(CDbl(ValorBaixado) + ModeloBaixa.ItemAtual.Vl_ABaixar)
                            Else
                                ValorBaixado = CStr(CDbl(ValorBaixado) + CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value))
                            End If
                        Next
                End Select
                ' The discount notice does not stop the run.
                If CDbl(ValorDesconto) > 0 Then
                    MsgBox("ALGUNS TÍTULOS POSSUEM DESCONTOS AUTOMÁTICOS DE ACORDO COM O CONVÊNIO!" & vbNewLine & "Desconto Concedido: " & Format(CDbl(ValorDesconto), "Standard"), MsgBoxStyle.Information, My.Application.Info.Title)
                End If
                ' The list of unauthorized titles is shown and the run stops before any
                ' transaction starts for this item.
                If X_Controle_Pagamento Then
                    If Trim(ListaRetorno) <> "" Then
                        MsgBox(ListaRetorno, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
                ' Stops when the selected rows add up to zero or less, for example when every
                ' balance is zero.
                If CDbl(ValorBaixado) <= 0 Then
                    MsgBox("Nenhum Título a Baixar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                ' The emission-date warning uses the default first button, so Enter confirms. The
                ' normal prompt adds DefaultButton2, so Enter there answers No. Both prompts run
                ' once per model item.
                If DataEmissao = True Then
                    Select Case tab_Principal.SelectedTab.Text
                        Case "Contas a Receber"
                            If MsgBox("Existem Títulos com Data de Recebimento Anterior a Data de Emissão!" & vbNewLine & "Confirma Baixa dos Títulos?" & vbNewLine & vbNewLine & "Total Selecionado: " & Format(CDbl(ValorBaixado), "Standard"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, My.Application.Info.Title) = vbNo Then Exit Sub
                        Case "Contas a Pagar"
                            If MsgBox("Existem Títulos com Data de Pagamento Anterior a Data de Emissão!" & vbNewLine & "Confirma Baixa dos Títulos?" & vbNewLine & vbNewLine & "Total Selecionado: " & Format(CDbl(ValorBaixado), "Standard"), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, My.Application.Info.Title) = vbNo Then Exit Sub
                    End Select

                Else
                    If MsgBox("Confirma Baixa do Valor Total Selecionado de : " & Format(CDbl(ValorBaixado), "Standard"), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then Exit Sub
                End If
                ' The limit column is chosen by tab and read from the current user's row in
                ' TBL_USUARIOS. A limit of 0 or less skips the check. Text that CDbl cannot
                ' convert raises an exception, which reaches the Catch block while no transaction
                ' is open. For example, with a limit of 1000, an earlier item of 600 and this item
                ' of 500, the sum of 1100 exceeds the limit and the run stops.
                Dim Limite_Baixa As String = ""
                Select Case tab_Principal.SelectedTab.Text
                    Case "Contas a Receber"
                        ' The status text is set and DoEvents is called so the message is painted
                        ' before the blocking lookup.
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Receber."
                        Application.DoEvents()
                        Limite_Baixa = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                        If CDbl(Limite_Baixa) > 0 Then
                            If CDbl(Limite_Baixa) < ValorBaixadoAnterior + CDbl(ValorBaixado) Then
                                MsgBox("Valor do Recebimento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If
                        End If
                    Case "Contas a Pagar"
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Pagar."
                        Application.DoEvents()
                        Limite_Baixa = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                        If CDbl(Limite_Baixa) > 0 Then
                            If CDbl(Limite_Baixa) < ValorBaixadoAnterior + CDbl(ValorBaixado) Then
                                MsgBox("Valor do Pagamento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub
                            End If
                        End If
                End Select
                ' The current total is added only after it has passed the limit check, so a
                ' refused item never counts toward later items.
                If X_Modelo_Baixa_Titulo Then
                    ValorBaixadoAnterior = ValorBaixadoAnterior + CDbl(ValorBaixado)
                End If
                ' One object is created per model item and its properties are overwritten for each
                ' row before every split call.
                Dim CentroCustobaixa As Centro_Custo_Baixa = New Centro_Custo_Baixa
                Select Case tab_Principal.SelectedTab.Text
                    Case "Contas a Receber"
                        ' Both RowCount exits come before BeginTrans. No Exit Sub lies between
                        ' BeginTrans and CommitTrans, so no transaction is left open by an early
                        ' stop.
                        If dgv_Titulos.RowCount <= 0 Then Exit Sub
                        CnBanco.BeginTrans()
                        Transacao = True
                        Dim i As Integer = 0
                        Dim Sql_Baixas As String = ""
                        ' A single client-side recordset is reused for every row. It is closed if
                        ' open (State 1) and reopened before each insert.
                        Dim SqlSCARBXA As New Recordset
                        SqlSCARBXA.ActiveConnection = CnBanco
                        SqlSCARBXA.CursorLocation = CursorLocationEnum.adUseClient
                        Call Loading_Inicia(False)
                        For i = 0 To dgv_Titulos.RowCount - 1
                            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                            Application.DoEvents()
                            ' The share for this row is recalculated here because the totals loop
                            ' left ItemAtual set to the last row.
                            Call ModeloBaixa.calcularPrBaixa(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value)
                            Call ModeloBaixa.carregarItemAtual(ModelBx.Cd_Item)
                            With SqlSCARBXA
                                ' Rows with a zero or negative VL_SALDO are skipped entirely. No
                                ' settlement row, stored procedure call or cost-centre split is
                                ' made for them.
                                If CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value) > 0 Then
                                    If .State = 1 Then .Close()
                                    Sql_Baixas = "SELECT CD_LANCAMENTO, CD_FORMA_PAGAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, " & _
                                               "CD_MOEDA, CD_ITEM, CD_ID, CD_EMPRESA, CD_HISTORICO, CD_CONTA_CORRENTE, " & _
                                               "CD_USUARIO, CD_USUARIOAT, CD_USUARIO_CONCILIACAO, DT_PAGAMENTO, DT_CONCILIACAO, " & _
                                               "DT_CONCILIACAO_SERVER, DT_CADASTRO, DT_ATUALIZACAO, NR_CHEQUE, VL_PAGAMENTO, " & _
                                               "VL_JURO, VL_MULTA, VL_DESCONTO, VL_VARIACAO, CD_CONTA_CONTABIL, DS_OBS " & _
                                               "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & _
                                               "WHERE (CD_LANCAMENTO = 0)"
                                    ' The query filters on CD_LANCAMENTO = 0 and is used only as
                                    ' the row layout for AddNew and Update. Clearing Sql_Baixas
                                    ' afterwards has no effect on the open recordset.
                                    .Open(Sql_Baixas, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Sql_Baixas = ""
                                    .AddNew()
                                    ' The CD_ITEM value is looked up for this title and
                                    ' installment pair. The same number is stored in the new row
                                    ' and passed on to SP_GERA_LIMITE_CREDITO,
                                    ' SP_CONTABIL_CONTABILIZAR and the cost-centre split.
                                    CdItem_Baixa = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value)
                                    .Fields.Item("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    .Fields.Item("CD_LANCAMENTO").Value = dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value
                                    .Fields.Item("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    ' Currency, bank account and history come from the text boxes
                                    ' filled from the model item. Every row saved for one item
                                    ' therefore shares them.
                                    .Fields.Item("CD_MOEDA").Value = txt_Moeda.Text
                                    .Fields.Item("DT_PAGAMENTO").Value = txt_DtRecebimento.Text
                                    .Fields.Item("CD_ITEM").Value = CdItem_Baixa
                                    .Fields.Item("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    .Fields.Item("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_Baixa.Text
                                    .Fields.Item("CD_HISTORICO").Value = txt_Historico.Text
                                    .Fields.Item("CD_ORIGEM_DADOS").Value = 30 'Mivorio Windows Baixa Multipla
                                    ' A numeric payment form typed on the form applies to every
                                    ' row. Otherwise each title's own CD_FORMA_PAGAMENTO is read
                                    ' from SEL_FINANCEIRO_TITULOS_ARECEBER.
                                    If IsNumeric(txt_FrPagto.Text) Then
                                        .Fields.Item("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                                    Else
                                        .Fields.Item("CD_FORMA_PAGAMENTO").Value = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO = " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value, "", "")
                                    End If
                                    ' The accounting account is chosen in three steps. The form's
                                    ' numeric code is used first, then Cod_Conta_Contabil when it
                                    ' is positive, and finally the account returned by
                                    ' Busca_Conta_Contabil for the title's entity.
                                    If IsNumeric(txt_Conta_CTB.Text) Then
                                        .Fields.Item("CD_CONTA_CONTABIL").Value = txt_Conta_CTB.Text
                                    Else
                                        If Cod_Conta_Contabil > 0 Then
                                            .Fields.Item("CD_CONTA_CONTABIL").Value = Cod_Conta_Contabil
                                        Else
                                            .Fields.Item("CD_CONTA_CONTABIL").Value = Busca_Conta_Contabil(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                                        End If
                                    End If
                                    .Fields.Item("NR_PARCELA").Value = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                                    ' Only this model item's share of the row is stored as the
                                    ' payment amount.
                                    .Fields.Item("VL_PAGAMENTO").Value = ModeloBaixa.ItemAtual.Vl_ABaixar
                                    ' ValorDesconto is reused from the totals loop. It is reset
                                    ' here so that it holds just this row's agreement discount.
                                    ValorDesconto = CStr(0)
                                    If CDbl(dgv_Titulos.Rows(i).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) > 0 Then
                                        ValorDesconto = CStr(CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value) * (CDbl(dgv_Titulos.Rows(i).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) / 100))
                                    End If
                                    ' The stored discount is the grid discount plus the agreement
                                    ' discount, scaled by this model item's Nr_Percentual.
                                    ' VL_DESCONTO 3 with VL_SALDO_TOTAL 200 at 5% gives 13, and a
                                    ' 50% item stores 6.50.
                                    .Fields.Item("VL_DESCONTO").Value = Math.Round((CDbl(dgv_Titulos.Rows(i).Cells("VL_DESCONTO").Value) + CDbl(ValorDesconto)) * (ModelBx.Nr_Percentual / 100), 2)
                                    ' ---------------------------------- JUROS E MULTA E DECRESCIMO ----------------------------------
                                    Dim vl_desc As Double = 0
                                    Dim vl_multa As Double = 0
                                    ' When fines are not kept separate, interest and fine are
                                    ' summed into VL_JURO and VL_MULTA stays 0. Otherwise each is
                                    ' scaled on its own. With VL_JUROS 4, VL_MULTA 6 and a 50%
                                    ' item, the first way stores 5 and 0, and the second way
                                    ' stores 2 and 3.
                                    If X_Gerar_Multa_Separado = False Then
                                        vl_desc = ToDouble((dgv_Titulos.Rows(i).Cells("VL_JUROS").Value + dgv_Titulos.Rows(i).Cells("VL_MULTA").Value).ToString, 0)
                                        vl_desc = Math.Round(vl_desc * (ModelBx.Nr_Percentual / 100), 2)
                                    Else
                                        vl_desc = Math.Round(ToDouble(dgv_Titulos.Rows(i).Cells("VL_JUROS").Value.ToString, 0) * (ModelBx.Nr_Percentual / 100), 2)
                                        vl_multa = Math.Round(ToDouble(dgv_Titulos.Rows(i).Cells("VL_MULTA").Value.ToString, 0) * (ModelBx.Nr_Percentual / 100), 2)

                                    End If

                                    .Fields.Item("VL_JURO").Value = vl_desc
                                    .Fields.Item("VL_MULTA").Value = vl_multa
                                    ' A non-numeric cheque number is stored as NULL rather than as
                                    ' text.
                                    If IsNumeric(txt_NrCheque.Text) Then
                                        .Fields.Item("NR_CHEQUE").Value = txt_NrCheque.Text
                                    Else
                                        .Fields.Item("NR_CHEQUE").Value = DBNull.Value
                                    End If

                                    ' The update timestamp comes from Busca_DataHora_Servidor(4)
                                    ' rather than from the local clock.
                                    .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    ' txt_OBS is overwritten with ModeloBaixa.ToString() for every
                                    ' row, so text typed by the user is replaced. A blank result
                                    ' is stored as NULL.
                                    txt_OBS.Text = ModeloBaixa.ToString()
                                    If Trim(txt_OBS.Text) <> "" Then
                                        .Fields.Item("DS_OBS").Value = txt_OBS.Text
                                    Else
                                        .Fields.Item("DS_OBS").Value = DBNull.Value
                                    End If
                                    ' Update writes the row inside the open transaction. This
                                    ' happens before the stored procedures that receive
                                    ' CdItem_Baixa are executed.
                                    .Update()
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                                    Application.DoEvents()
                                    ' Receivables only. The command is built by concatenating grid
                                    ' values and CdItem_Baixa and runs on the same connection,
                                    ' inside the transaction. The fixed 3 and the -1 options
                                    ' argument are passed as given.
                                    CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ", 3, " & CdItem_Baixa & ", " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & ", " & Variaveis.Codigo_Usuario & ", " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value, , -1)
                                    If Variaveis.X_Contabilizar Then
                                        frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                                        Application.DoEvents()
                                        ' When the title has a numeric CD_NOTA_FATURAMENTO, that
                                        ' code is posted with the fixed value 9. Otherwise
                                        ' CD_LANCAMENTO is posted with 6. Payables always post
                                        ' CD_LANCAMENTO with 5.
                                        If IsNumeric(dgv_Titulos.Rows(i).Cells("CD_NOTA_FATURAMENTO").Value) Then
                                            CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & dgv_Titulos.Rows(i).Cells("CD_NOTA_FATURAMENTO").Value & ", 9, " & dgv_Titulos.Rows(i).Cells("CD_FILIAL").Value & ", " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & ", " & CdItem_Baixa, , -1)
                                        Else
                                            CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ", 6, " & dgv_Titulos.Rows(i).Cells("CD_FILIAL").Value & ", " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & ", " & CdItem_Baixa, , -1)
                                        End If
                                    End If

                                    ' Regime 3 calls Desdobra_Centro_Custo_Baixa with the received
                                    ' date as the emission date, and leaves the cost centre and
                                    ' management account unset. Otherwise, when both panels are
                                    ' visible and the cost centre is numeric, the cash-regime
                                    ' split gets the user's cost centre, the management account
                                    ' and the grid's emission date. If neither applies, no split
                                    ' is made.
                                    If Nr_Regime_Apuracao_Custo = 3 Then
                                        CentroCustobaixa.CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text
                                        CentroCustobaixa.CD_ITEM_PARCELA = CdItem_Baixa
                                        CentroCustobaixa.COD_LANCAMENTO = dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value
                                        CentroCustobaixa.COD_ORIGEM = 15
                                        CentroCustobaixa.DT_EMISSAO = txt_DtRecebimento.Text
                                        CentroCustobaixa.DT_LANCAMENTO = txt_DtRecebimento.Text
                                        CentroCustobaixa.DT_VENCIMENTO = dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value
                                        CentroCustobaixa.NR_PARCELA = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                                        CentroCustobaixa.NR_PARCELAS = dgv_Titulos.Rows(i).Cells("NR_PARCELAS").Value
                                        ' VL_BAIXA is taken from the grid's full values, not from
                                        ' this item's Vl_ABaixar. For example, VL_SALDO 100 with
                                        ' VL_JUROS 2 and VL_MULTA 1 gives 103.
                                        CentroCustobaixa.VL_BAIXA = dgv_Titulos.Rows(i).Cells("VL_SALDO").Value + dgv_Titulos.Rows(i).Cells("VL_JUROS").Value + dgv_Titulos.Rows(i).Cells("VL_MULTA").Value
                                        CentroCustobaixa.VL_PARCELA = dgv_Titulos.Rows(i).Cells("VL_PARCELA").Value
                                        Call Desdobra_Centro_Custo_Baixa(CentroCustobaixa)
                                    ElseIf pnl_CentrodeCusto.Visible And pnl_ContaGerencial.Visible Then
                                        If IsNumeric(txt_Centro_Custo.Text) Then
                                            CentroCustobaixa.CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text
                                            CentroCustobaixa.CD_ITEM_PARCELA = CdItem_Baixa
                                            CentroCustobaixa.COD_LANCAMENTO = dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value
                                            CentroCustobaixa.COD_ORIGEM = 15
                                            CentroCustobaixa.DT_EMISSAO = dgv_Titulos.Rows(i).Cells("DT_EMISSAO").Value
                                            CentroCustobaixa.DT_LANCAMENTO = txt_DtRecebimento.Text
                                            CentroCustobaixa.DT_VENCIMENTO = dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value
                                            CentroCustobaixa.NR_PARCELA = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                                            CentroCustobaixa.NR_PARCELAS = dgv_Titulos.Rows(i).Cells("NR_PARCELAS").Value
                                            CentroCustobaixa.VL_BAIXA = dgv_Titulos.Rows(i).Cells("VL_SALDO").Value + dgv_Titulos.Rows(i).Cells("VL_JUROS").Value + dgv_Titulos.Rows(i).Cells("VL_MULTA").Value
                                            CentroCustobaixa.VL_PARCELA = dgv_Titulos.Rows(i).Cells("VL_PARCELA").Value
                                            CentroCustobaixa.COD_CENTRO_CUSTO = txt_Centro_Custo.Text
                                            CentroCustobaixa.COD_CONTA_GERENCIAL = txt_Conta_Gerencial.Text
                                            Call Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(CentroCustobaixa)
                                        End If
                                    End If
                                End If
                            End With
                        Next
                        ' Loading_Fim closes the loading indicator opened by Loading_Inicia once
                        ' every row of this item has been processed.
                        Call Loading_Fim(False)
                    ' Mirrors the receivable branch with these differences: there is no
                    ' credit-limit procedure, the account chain has an extra supplier-expense
                    ' step, there is no agreement discount, the origin is 14, VL_BAIXA uses the
                    ' balance only and accounting is posted with 5.
                    Case "Contas a Pagar"
                        If dgv_Titulos.RowCount <= 0 Then Exit Sub
                        CnBanco.BeginTrans()
                        Transacao = True
                        Dim i As Integer = 0
                        Dim SqlSCPPGT As New Recordset
                        Dim Sql_Baixas2 As String = ""
                        SqlSCPPGT.ActiveConnection = CnBanco
                        SqlSCPPGT.CursorLocation = CursorLocationEnum.adUseClient
                        Call Loading_Inicia(False)
                        For i = 0 To dgv_Titulos.RowCount - 1
                            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                            Application.DoEvents()
                            Call ModeloBaixa.calcularPrBaixa(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value)
                            Call ModeloBaixa.carregarItemAtual(ModelBx.Cd_Item)
                            With SqlSCPPGT
                                If CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO").Value) > 0 Then
                                    If .State = 1 Then .Close()
                                    Sql_Baixas2 = "SELECT CD_LANCAMENTO, CD_FORMA_PAGAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, " & _
                                               "CD_MOEDA, CD_ITEM, CD_ID, CD_EMPRESA, CD_HISTORICO, CD_CONTA_CORRENTE, " & _
                                               "CD_USUARIO, CD_USUARIOAT, CD_USUARIO_CONCILIACAO, DT_PAGAMENTO, DT_CONCILIACAO, " & _
                                               "DT_CONCILIACAO_SERVER, DT_CADASTRO, DT_ATUALIZACAO, NR_CHEQUE, VL_PAGAMENTO, " & _
                                               "VL_JURO, VL_MULTA, VL_DESCONTO, VL_VARIACAO, CD_CONTA_CONTABIL, DS_OBS " & _
                                               "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & _
                                               "WHERE (CD_LANCAMENTO = 0)"
                                    .Open(Sql_Baixas2, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Sql_Baixas2 = ""
                                    .AddNew()
                                    CdItem_Baixa = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "CD_LANCAMENTO = " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value)
                                    .Fields.Item("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    .Fields.Item("CD_LANCAMENTO").Value = dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value
                                    .Fields.Item("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    .Fields.Item("CD_MOEDA").Value = txt_Moeda.Text
                                    .Fields.Item("DT_PAGAMENTO").Value = txt_DtRecebimento.Text
                                    .Fields.Item("CD_ITEM").Value = CdItem_Baixa
                                    .Fields.Item("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    .Fields.Item("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente_Baixa.Text
                                    .Fields.Item("CD_HISTORICO").Value = txt_Historico.Text
                                    .Fields.Item("CD_ORIGEM_DADOS").Value = 30 'Mivorio Windows Baixa Multipla
                                    If IsNumeric(txt_Conta_CTB.Text) Then
                                        .Fields.Item("CD_CONTA_CONTABIL").Value = txt_Conta_CTB.Text
                                    Else
                                        ' The extra middle step uses the title's own expense
                                        ' account when X_FORNECEDOR_DESPESA is True and that
                                        ' account code is numeric. Otherwise the entity lookup is
                                        ' used.
                                        If Cod_Conta_Contabil > 0 Then
                                            .Fields.Item("CD_CONTA_CONTABIL").Value = Cod_Conta_Contabil
                                        ElseIf dgv_Titulos.Rows(i).Cells("X_FORNECEDOR_DESPESA").Value = True And IsNumeric(dgv_Titulos.Rows(i).Cells("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value) Then
                                            .Fields.Item("CD_CONTA_CONTABIL").Value = dgv_Titulos.Rows(i).Cells("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value
                                        Else
                                            .Fields.Item("CD_CONTA_CONTABIL").Value = Busca_Conta_Contabil(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                                        End If
                                    End If
                                    If IsNumeric(txt_FrPagto.Text) Then
                                        .Fields.Item("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                                    Else
                                        .Fields.Item("CD_FORMA_PAGAMENTO").Value = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO = " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value, "", "")
                                    End If
                                    .Fields.Item("NR_PARCELA").Value = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                                    .Fields.Item("VL_PAGAMENTO").Value = ModeloBaixa.ItemAtual.Vl_ABaixar
                                    ' Only the grid discount is scaled here, with no agreement
                                    ' discount added. For example, VL_DESCONTO 8 on a 25% item
                                    ' stores 2.
                                    .Fields.Item("VL_DESCONTO").Value = Math.Round(ToDouble(dgv_Titulos.Rows(i).Cells("VL_DESCONTO").Value.ToString, 0) * (ModelBx.Nr_Percentual / 100), 2)
                                    ' ---------------------------------- JUROS E MULTA E DECRESCIMO ----------------------------------
                                    Dim vl_desc As Double = 0
                                    Dim vl_multa As Double = 0
                                    If X_Gerar_Multa_Separado = False Then
                                        vl_desc = ToDouble((dgv_Titulos.Rows(i).Cells("VL_JUROS").Value + dgv_Titulos.Rows(i).Cells("VL_MULTA").Value).ToString, 0)
                                        vl_desc = Math.Round(vl_desc * (ModelBx.Nr_Percentual / 100), 2)
                                    Else
                                        vl_desc = Math.Round(ToDouble(dgv_Titulos.Rows(i).Cells("VL_JUROS").Value.ToString, 0) * (ModelBx.Nr_Percentual / 100), 2)
                                        vl_multa = Math.Round(ToDouble(dgv_Titulos.Rows(i).Cells("VL_MULTA").Value.ToString, 0) * (ModelBx.Nr_Percentual / 100), 2)
                                    End If
                                    .Fields.Item("VL_JURO").Value = vl_desc
                                    .Fields.Item("VL_MULTA").Value = vl_multa
                                    If IsNumeric(txt_NrCheque.Text) Then
                                        .Fields.Item("NR_CHEQUE").Value = txt_NrCheque.Text
                                    Else
                                        .Fields.Item("NR_CHEQUE").Value = DBNull.Value
                                    End If
                                    .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    txt_OBS.Text = ModeloBaixa.ToString()
                                    If Trim(txt_OBS.Text) <> "" Then
                                        .Fields.Item("DS_OBS").Value = txt_OBS.Text
                                    Else
                                        .Fields.Item("DS_OBS").Value = DBNull.Value
                                    End If
                                    .Update()
                                    If Variaveis.X_Contabilizar Then
                                        frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                                        Application.DoEvents()
                                        CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ", 5, " & dgv_Titulos.Rows(i).Cells("CD_FILIAL").Value & ", " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & ", " & CdItem_Baixa, , -1)
                                    End If
                                    If Nr_Regime_Apuracao_Custo = 3 Then
                                        CentroCustobaixa.CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text
                                        CentroCustobaixa.CD_ITEM_PARCELA = CdItem_Baixa
                                        CentroCustobaixa.COD_LANCAMENTO = dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value
                                        CentroCustobaixa.COD_ORIGEM = 14
                                        CentroCustobaixa.DT_EMISSAO = txt_DtRecebimento.Text
                                        CentroCustobaixa.DT_LANCAMENTO = txt_DtRecebimento.Text
                                        CentroCustobaixa.DT_VENCIMENTO = dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value
                                        CentroCustobaixa.NR_PARCELA = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                                        CentroCustobaixa.NR_PARCELAS = dgv_Titulos.Rows(i).Cells("NR_PARCELAS").Value
                                        ' Unlike receivables, payables send only VL_SALDO to the
                                        ' split, without interest or fine.
                                        CentroCustobaixa.VL_BAIXA = dgv_Titulos.Rows(i).Cells("VL_SALDO").Value
                                        CentroCustobaixa.VL_PARCELA = dgv_Titulos.Rows(i).Cells("VL_PARCELA").Value
                                        Call Desdobra_Centro_Custo_Baixa(CentroCustobaixa)
                                    ElseIf pnl_CentrodeCusto.Visible And pnl_ContaGerencial.Visible Then
                                        If IsNumeric(txt_Centro_Custo.Text) Then
                                            CentroCustobaixa.CD_CONTA_CORRENTE = txt_Conta_Corrente_Baixa.Text
                                            CentroCustobaixa.CD_ITEM_PARCELA = CdItem_Baixa
                                            CentroCustobaixa.COD_LANCAMENTO = dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value
                                            CentroCustobaixa.COD_ORIGEM = 14
                                            CentroCustobaixa.DT_EMISSAO = dgv_Titulos.Rows(i).Cells("DT_EMISSAO").Value
                                            CentroCustobaixa.DT_LANCAMENTO = txt_DtRecebimento.Text
                                            CentroCustobaixa.DT_VENCIMENTO = dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value
                                            CentroCustobaixa.NR_PARCELA = dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value
                                            CentroCustobaixa.NR_PARCELAS = dgv_Titulos.Rows(i).Cells("NR_PARCELAS").Value
                                            CentroCustobaixa.VL_BAIXA = dgv_Titulos.Rows(i).Cells("VL_SALDO").Value
                                            CentroCustobaixa.VL_PARCELA = dgv_Titulos.Rows(i).Cells("VL_PARCELA").Value
                                            CentroCustobaixa.COD_CENTRO_CUSTO = txt_Centro_Custo.Text
                                            CentroCustobaixa.COD_CONTA_GERENCIAL = txt_Conta_Gerencial.Text
                                            Call Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(CentroCustobaixa)
                                        End If
                                    End If
                                End If
                            End With
                        Next
                        Call Loading_Fim(False)
                End Select
                ' Advance settlement runs before CommitTrans for this item. Receivables call it
                ' only when the combo's SelectedIndex is 1. Payables call it on every pass.
                Select Case tab_Principal.SelectedTab.Text
                    Case "Contas a Receber"
                        If cmb_Baixa_Adto_Cliente.SelectedIndex = 1 Then
                            Call Gerar_Baixa_Adiantamento()
                        End If
                    Case Else
                        Call Gerar_Baixa_Adiantamento()
                End Select
                ' Each model item is committed on its own. Resetting Transacao means a failure in
                ' a later item rolls back only that item's transaction.
                If Transacao Then CnBanco.CommitTrans()
                Transacao = False
            Next
            ' Reached only when every model item passed its checks and was committed. The run then
            ' sets frm_Principal.Tag to "1" and may print receipts before the form is disposed.
            MsgBox("Titulos Selecionados Baixados com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."
            frm_Principal.Tag = "1"
            If X_Solicita_Impressao_Recibo Then
                Call Relatorio_Recibos()
            End If
            Me.Dispose()
        Catch exc As Exception
            ' Any conversion or database error ends the whole run here. The rows of the model item
            ' being saved are rolled back; items finished earlier stay saved.
            If Transacao Then CnBanco.RollbackTrans()
            ' The error text passed to Trata_Erros is extended with the current method's name to
            ' show where the failure happened.
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
