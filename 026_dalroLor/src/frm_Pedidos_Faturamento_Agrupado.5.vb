' Invoices a single document, taken either from the sales-invoice tables or, when X_Gerar_Outras
' is set, from the issued-notes tables, in one long routine that reads the header into a recordset
' and keeps it open until the end. It first assigns a document number and runs checks that leave
' without a transaction: status, SEFAZ state, form errors, CFOP and stock. It then opens a
' transaction to set the status, create cash or receivable entries, number the fiscal note,
' recalculate stock per item, check installments and cheques, post accounting, delivery control
' and cost split, and store the installment count. After the commit it updates cereal movements,
' credit limit, the automatic bank slip and the client's last sale. Form-level fields such as
' Ds_Tabela_Gerar_NF, Ds_Campo_Gerar_NF, Ds_Tabela_Parcela_Gerar_NF, X_Gerar_Outras and CnBanco
' must already describe the current document type before the call.
Imports ADODB
Imports System.Data.Linq
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Environment
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio
Imports System.Math
Imports jalneMex
Imports System.Object
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Bibliotecas
Imports MRG.Controls.UI.LoadingCircle
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.DBO
Imports IntegradorProdutosTalroLix.Empresarial.Business

Partial Public Class frm_Pedidos_Faturamento_Agrupado

    ''' <summary>
    ''' X_NotaFiscal equal to 1 turns on the fiscal-number step. X_NFe and X_NFSe decide whether a
    ''' document already in status 2 is skipped. Cod_Lancamento_NF is the header key. No result is
    ''' returned, and several checks end the routine quietly without any message.
    ''' </summary>
    Private Sub Documento_Fatura(X_NotaFiscal As Byte,
                                 X_NFe As Boolean,
                                 X_NFSe As Boolean,
                                 Cod_Lancamento_NF As String)
        Try

            ' Each status-bar text is followed by DoEvents so the main window repaints before the
            ' next blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
            System.Windows.Forms.Application.DoEvents()
            ' The key is formatted straight into every SQL string below, so a non-numeric key
            ' stops the routine before any query runs.
            If Not IsNumeric(Cod_Lancamento_NF) Then
                Exit Sub
            End If

            ' The header recordset stays open until the final Close, and its fields are read all
            ' the way through, including after the transaction is committed.
            Dim Tabela As New ADODB.Recordset

            Dim Sql As String = ""
            Dim Ds_Numero_Documento As String = ""

            With Tabela

                .ActiveConnection = CnBanco
                ' A client-side cursor gives RecordCount the real row count, which the
                ' greater-than-zero checks depend on.
                .CursorLocation = CursorLocationEnum.adUseClient

                If Not X_Gerar_Outras Then

                    Sql = String.Format("SELECT CD_LANCAMENTO, CD_SERIE_NF, CD_STATUS, CD_CLIENTE, CD_FILIAL, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ISNULL(CD_TRANSPORTADOR_REDESPACHO, '') AS CD_TRANSPORTADOR_REDESPACHO, ISNULL(DS_OBS, '') AS DS_OBS, ISNULL(CD_MOEDA, '') AS CD_MOEDA, CD_SERIE_NF, VL_COTACAO, VL_TOTAL, PR_DESCONTO_FINANCEIRO, VL_PRODUTOS, VL_SERVICOS, DT_EMISSAO, ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {0}", Cod_Lancamento_NF)
                Else

                    ' The issued-notes query aliases CD_NOTA and CD_ENTIDADE and supplies an empty
                    ' CD_MOEDA and a zero VL_COTACAO, so later code reads the same field names for
                    ' both sources. PR_DESCONTO_FINANCEIRO is absent here and is read only on the
                    ' sales-invoice path.
                    Sql = String.Format("SELECT CD_NOTA AS CD_LANCAMENTO, CD_STATUS, CD_ENTIDADE AS CD_CLIENTE, CD_FILIAL, CD_CARTEIRA, CD_FORMA_PAGAMENTO, ISNULL(CD_TRANSPORTADOR_REDESPACHO, '') AS CD_TRANSPORTADOR_REDESPACHO, ISNULL(DS_OBS, '') AS DS_OBS, '' AS CD_MOEDA, CD_SERIE_NF, 0 AS VL_COTACAO, VL_TOTAL, VL_PRODUTOS, VL_SERVICOS, DT_EMISSAO, ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {0}", Cod_Lancamento_NF)

                End If

                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Sql)
                ' Sql is cleared after each open so the next block always builds its own
                ' statement.
                Sql = String.Empty

                ' With no header row, every step is skipped and only the recordset is closed.
                If .RecordCount > 0 Then

                    ' NR_DOCUMENTO comes back as 0 when null, so a document without a number falls
                    ' into the branch below.
                    Ds_Numero_Documento = !NR_DOCUMENTO

                    If Ds_Numero_Documento <= 0 Then
                        ' A sales invoice without a number gets one more than the value read for
                        ' its series, company and branch. For example, a value of 150 gives "151".
                        ' Other notes get "0".
                        Ds_Numero_Documento = If(X_Gerar_Outras, "0", _
                                                 (ObterNovoNumeroDocumento(!CD_SERIE_NF, Codigo_Empresa, Codigo_Filial) + 1).ToString)

                    End If

                    ' The number is written to the note and to the series before the status
                    ' checks, so it is stored even when the routine leaves at the next check.
                    AtualizarNumeroDocumentoNota(Ds_Numero_Documento, Cod_Lancamento_NF)

                    AtualizarNumeroDocumentoSerieNotas(Ds_Numero_Documento, !CD_SERIE_NF, Codigo_Empresa, Codigo_Filial)

                    ' And binds tighter than Or, so this reads as status 2 with NF-e, or status 2
                    ' with NFS-e. For example, status 2 with both flags False does not leave.
                    If Documento_Status(Cod_Lancamento_NF) = 2 And X_NFe Or _
                       Documento_Status(Cod_Lancamento_NF) = 2 And X_NFSe Then
                        Exit Sub
                    End If

                    ' The Simples Nacional observation is added only for sales invoices and only
                    ' when the automatic-message option is on.
                    If Not X_Gerar_Outras Then
                        If X_Gerar_MSG_Simples_Nacional_Automatico Then
                            Call Observacao_Simples_Nacional(Cod_Lancamento_NF, !DS_OBS, !VL_PRODUTOS, !VL_TOTAL)
                        End If
                    End If

                    Call Gera_Mensagens(Cod_Lancamento_NF)

                    ' The document type code passed is "NFO" for other notes and "NFV" for sales
                    ' invoices. A true result ends the routine.
                    If IsDocumentoFaturadoSefaz(If(X_Gerar_Outras, "NFO", "NFV"),
                                                Cod_Lancamento_NF,
                                                Codigo_Empresa,
                                                !CD_FILIAL) Then
                        Exit Sub
                    End If

                    ' Pending errors on the form's ErrorProvider stop the process, and focus moves
                    ' to the first faulty control.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                        Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                        Exit Sub
                    End If

                    'Pesquisa CFOP dos Itens
                    frm_Principal.st_Status.Text = "Aguarde... Verificando CFOP's."
                    System.Windows.Forms.Application.DoEvents()
                    ' The CFOP check receives the items table and a ready-made WHERE condition for
                    ' this document. A false result ends the routine before stock is checked.
                    If Not Busca_CFOP_Lancamento(Ds_Tabela_Item_Gerar_NF,
                                                 Ds_Campo_Gerar_NF & " = " & _
                                                 Cod_Lancamento_NF) Then
                        Exit Sub
                    End If

                    'Pesquisa Estoque
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
                    System.Windows.Forms.Application.DoEvents()

                    ' Start values for the item loop: X_Venda_Ordem becomes True if any item is
                    ' flagged, and X_Movimenta_Limite_Credito becomes False if any item is not
                    ' flagged.
                    Dim X_Venda_Ordem As Boolean = False
                    Dim X_Movimenta_Limite_Credito As Boolean = True

                    Dim Tabela_Itens As New Adodb.Recordset
                    With Tabela_Itens

                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        If Not X_Gerar_Outras Then

                            ' Items are grouped by CME, material, lot, warehouse and flags, so
                            ' stock is checked once per combination against the summed quantity.
                            ' For example, lines of 5 and 3 of the same material, lot and
                            ' warehouse are checked as 8.
                            Sql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, " & _
                                  "CD_CME, " & _
                                  "CD_MATERIAL, " & _
                                  "ISNULL(CD_LOTE, 0) AS CD_LOTE, " & _
                                  "ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, " & _
                                  "X_VENDA_ORDEM, " & _
                                  "X_EXPORTACAO, " & _
                                  "X_MOVIMENTA_LIMITE_CREDITO " & _
                                  "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " & _
                                  "WHERE " & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & " " & _
                                  "GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, " & _
                                  "CD_ALMOXARIFADO, " & _
                                  "X_VENDA_ORDEM, " & _
                                  "X_EXPORTACAO, " & _
                                  "X_MOVIMENTA_LIMITE_CREDITO"

                        Else

                            ' For issued notes the three flags are constant zeros, so on this path
                            ' X_Venda_Ordem stays False and each item sets
                            ' X_Movimenta_Limite_Credito to False.
                            Sql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, " & _
                                          "CD_CME, " & _
                                          "CD_MATERIAL, " & _
                                          "ISNULL(CD_LOTE, 0) AS CD_LOTE, " & _
                                          "ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, " & _
                                          "0 AS X_VENDA_ORDEM, " & _
                                          "0 AS X_EXPORTACAO, " & _
                                          "0 AS X_MOVIMENTA_LIMITE_CREDITO " & _
                                  "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                  "WHERE " & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & " " & _
                                  "GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, " & _
                                  "CD_ALMOXARIFADO"

                        End If

                        Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela_Itens, Sql)

                        Sql = String.Empty

                        ' The flag is set before the item loop and cleared only when a stock check
                        ' fails. On success it stays set.
                        _faturarNotaAgrupada = True

                        If .RecordCount > 0 Then

                            Do While Not .EOF

                                ' The branch passed to the stock check comes from the header
                                ' recordset, not from the item row.
                                If Not Verifica_Estoque_Material(!CD_CME,
                                                                 !CD_MATERIAL,
                                                                 Tabela!CD_FILIAL,
                                                                 !NR_QUANTIDADE,
                                                                 !CD_LOTE,
                                                                 !CD_ALMOXARIFADO,
                                                                 True,
                                                                 False,
                                                                 0,
                                                                 False) Then
                                    ' A stock failure leaves before the transaction starts, so
                                    ' there is nothing to roll back. Only the items recordset is
                                    ' closed.
                                    .Close()
                                    _faturarNotaAgrupada = False
                                    Tabela_Itens = Nothing
                                    Exit Sub
                                End If

                                If !X_VENDA_ORDEM = True Then
                                    X_Venda_Ordem = True
                                End If

                                If !X_MOVIMENTA_LIMITE_CREDITO = False Then
                                    X_Movimenta_Limite_Credito = False
                                End If

                                If !X_EXPORTACAO = True Then
                                End If

                                .MoveNext()

                            Loop

                        End If

                        .Close()

                    End With

                    Tabela_Itens = Nothing

                    frm_Principal.st_Status.Text = "Aguarde... Faturando Documento."
                    System.Windows.Forms.Application.DoEvents()

                    ' From here on, most failing checks call Transacao_Cancelar before leaving,
                    ' because the database writes below belong to this transaction.
                    If Not Transacao_Iniciar(Me) Then
                        Exit Sub
                    End If

                    ' Atualizando o status do faturamento.
                    If Documento_Status(Cod_Lancamento_NF) = 1 Then

                        ' Status 1 is moved to 2 through the repository, and status 4 is moved to
                        ' 2 by a direct UPDATE. Both paths lead to status 2, which the automatic
                        ' bank slip checks later.
                        _repositorioFaturamento.AtualizarStatusFaturamento(Ds_Tabela_Gerar_NF,
                                                                           Ds_Campo_Gerar_NF,
                                                                           Cod_Lancamento_NF,
                                                                           2)

                    End If

                    If Documento_Status(Cod_Lancamento_NF) = 4 Then

                        CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET " & _
                                               "CD_STATUS = 2 " & _
                                          "WHERE (" & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")")

                    End If

                    ' A payment form accepted by Verifica_Forma_Pagamento books a cash entry. Any
                    ' other form goes through installments and receivables.
                    If Verifica_Forma_Pagamento(Tabela!CD_FORMA_PAGAMENTO) Then

                        If Not Gera_Caixa(Tabela!VL_TOTAL,
                                          Tabela!VL_SERVICOS,
                                          Tabela!CD_FILIAL,
                                          Cod_Lancamento_NF,
                                          Ds_Numero_Documento) Then
                            Transacao_Cancelar(Me)
                            Exit Sub
                        End If

                    Else

                        ' Installments are generated only when none exist yet, so installments
                        ' entered beforehand are kept.
                        If Documento_Verifica_Parcela(Cod_Lancamento_NF) = 0 Then

                            Documento_Gera_Parcelas(Tabela!VL_TOTAL,
                                                    Tabela!DT_EMISSAO,
                                                    Tabela!CD_CLIENTE,
                                                    Tabela!CD_FORMA_PAGAMENTO,
                                                    Tabela!CD_MOEDA,
                                                    Tabela!VL_COTACAO,
                                                    Cod_Lancamento_NF,
                                                    Tabela!CD_CARTEIRA)

                        End If

                        ' Receivables are created only when installments exist, and a failure
                        ' rolls back everything written since the transaction started.
                        If Busca_Count(Ds_Tabela_Parcela_Gerar_NF,
                                       Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF) > 0 Then

                            If Not Gera_Contas_AReceber(X_Movimenta_Limite_Credito,
                                                        Tabela!CD_MOEDA,
                                                        Tabela!VL_COTACAO,
                                                        Cod_Lancamento_NF,
                                                        Ds_Numero_Documento) Then
                                Transacao_Cancelar(Me)
                                Exit Sub
                            End If

                        End If

                    End If

                    ' Only X_NotaFiscal equal to 1 asks for the fiscal number. A result of 0
                    ' cancels the transaction.
                    If X_NotaFiscal = 1 Then

                        'Numero da Ultima Nota
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Número da Última Nota da Filial."
                        System.Windows.Forms.Application.DoEvents()

                        If Documento_NotaFiscal_Numero(X_NFe,
                                                       Ds_Numero_Documento,
                                                       Tabela!CD_FILIAL,
                                                       Tabela!CD_SERIE_NF,
                                                       Cod_Lancamento_NF) = 0 Then
                            Transacao_Cancelar(Me)
                            Exit Sub
                        End If

                    End If

                    'Totaliza Estoque
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque."
                    System.Windows.Forms.Application.DoEvents()

                    Dim Tabela_Estoque As New Adodb.Recordset
                    With Tabela_Estoque

                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Joins the header and item tables named by the form fields, giving one
                        ' row per item with its CD_ID, emission date, branch, company and
                        ' material.
                        Sql = "SELECT " & _
                                "DBO." & Ds_Tabela_Gerar_NF & "." & Ds_Campo_Gerar_NF & ", " & _
                                "DBO." & Ds_Tabela_Item_Gerar_NF & ".CD_ID, " & _
                                "DBO." & Ds_Tabela_Gerar_NF & ".DT_EMISSAO, " & _
                                "DBO." & Ds_Tabela_Gerar_NF & ".CD_FILIAL, " & _
                                "DBO." & Ds_Tabela_Gerar_NF & ".CD_EMPRESA, " & _
                                "DBO." & Ds_Tabela_Item_Gerar_NF & ".CD_MATERIAL " & _
                                "FROM DBO." & Ds_Tabela_Gerar_NF & " " & _
                                "INNER JOIN DBO." & Ds_Tabela_Item_Gerar_NF & " ON " & _
                                "DBO." & Ds_Tabela_Gerar_NF & "." & Ds_Campo_Gerar_NF & " = " & _
                                "DBO." & Ds_Tabela_Item_Gerar_NF & "." & Ds_Campo_Gerar_NF & " " & _
                                "WHERE(DBO." & Ds_Tabela_Gerar_NF & "." & Ds_Campo_Gerar_NF & " = " & _
                                Cod_Lancamento_NF & ")"

                        Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela_Estoque, Sql)

                        Sql = String.Empty

                        If .RecordCount > 0 Then

                            Do While Not .EOF

                                If X_Gerar_Outras = False Then

                                    ' The stock procedure runs once per item row, with 41 for
                                    ' sales invoices and 43 for other notes. The date is sent as
                                    ' yyMMdd. The key is read as CD_LANCAMENTO or CD_NOTA, so the
                                    ' column named by Ds_Campo_Gerar_NF must match that name on
                                    ' each path.
                                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & !CD_EMPRESA & ", 41," & !CD_LANCAMENTO & ", " & !CD_ID & ", '" & _
                                                    Format(!DT_EMISSAO, "yyMMdd") & "', " & _
                                                    !CD_FILIAL & ", " & _
                                                    !CD_MATERIAL)

                                Else

                                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & !CD_EMPRESA & ", 43," & !CD_NOTA & ", " & !CD_ID & ", '" & _
                                                    Format(!DT_EMISSAO, "yyMMdd") & "', " & _
                                                    !CD_FILIAL & ", " & _
                                                    !CD_MATERIAL)

                                End If

                                .MoveNext()

                            Loop

                        End If

                        .Close()

                    End With

                    Tabela_Estoque = Nothing

                    'Pesquisa se Pagamento a Vista
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo da Forma de Pagamento."
                    System.Windows.Forms.Application.DoEvents()
                    ' A payment type of 1 requires that installments exist. Without them the
                    ' transaction is cancelled and the user is warned.
                    If Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, _
                                          Me.Name, _
                                          "CD_TIPO_PAGAMENTO", _
                                          "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                          "CD_FORMA_PAGAMENTO = " & Tabela!CD_FORMA_PAGAMENTO, _
                                          "", _
                                          "") = 1 Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Parcelas Financeiras Forma Geradas."
                        System.Windows.Forms.Application.DoEvents()
                        If Busca_Count(Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF) <= 0 Then
                            Call Transacao_Cancelar(Me)
                            MsgBox("Parcelas Financeiras não foram Geradas!" & vbNewLine & _
                                   "Verifique o detalhamento de Parcelas. Processo não Pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If

                        ' When Verifica_Parcelas is true, the sum of the installments must equal
                        ' the note total.
                        If Verifica_Parcelas(Tabela!CD_FORMA_PAGAMENTO) Then

                            'Verifica Valor das Parcelas
                            Dim Ds_Total_Parcela As String = Sum_Campo_Tabela("VL_PARCELA", Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF)

                            If Not X_Gerar_Outras And X_Deduzir_Desconto_Financeiro Then

                                ' With the financial discount deducted, the expected sum is the
                                ' total minus its percentage, rounded to 2 places. For example, a
                                ' total of 1000 with 2.5 percent expects 975.00. Otherwise the sum
                                ' must match VL_TOTAL exactly.
                                If Ds_Total_Parcela <> Round(CDbl((Tabela!VL_TOTAL) - ((Tabela!VL_TOTAL) * (Tabela!PR_DESCONTO_FINANCEIRO / 100))), 2) Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("Valor das Parcelas não Confere com Total da Nota Fiscal.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If

                            Else

                                If Ds_Total_Parcela <> Tabela!VL_TOTAL Then
                                    Call Transacao_Cancelar(Me)
                                    MsgBox("Valor das Parcelas não Confere com Total da Nota Fiscal.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If

                            End If

                        End If

                    End If


                    ' Cheque checks apply only to sales invoices whose payment form has X_CHEQUE
                    ' set.
                    If Not X_Gerar_Outras Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Forma de Pagamento é Cheque."
                        System.Windows.Forms.Application.DoEvents()
                        If Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, _
                                              Me.Name, _
                                              "X_CHEQUE", _
                                              "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                              "CD_FORMA_PAGAMENTO = " & Tabela!CD_FORMA_PAGAMENTO, _
                                              "", _
                                              "") Then

                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Cheques Foram Cadastrados."
                            System.Windows.Forms.Application.DoEvents()
                            ' With no cheques linked to this note, the transaction is cancelled
                            ' and the cheque form opens, with Variaveis.frm_Nome set to this
                            ' form's name first.
                            If Busca_Count("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", _
                                           "CD_NOTA_FATURAMENTO = " & Cod_Lancamento_NF) <= 0 Then
                                Call Transacao_Cancelar(Me)
                                MsgBox("Para a Forma de Pagamento Atual é Necessário Cadastrar os Cheques!" & vbNewLine & _
                                       "Processo não Pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Variaveis.frm_Nome = Me.Name
                                CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                                Exit Sub
                            End If

                            ' A zero or negative sum of the cheque values also cancels the
                            ' transaction and opens the cheque form.
                            If Sum_Campo_Tabela("VL_CHEQUE",
                                                "TBL_FINANCEIRO_CHEQUES_RECEBIDOS",
                                                "CD_NOTA_FATURAMENTO = " & Cod_Lancamento_NF) <= 0 Then
                                Call Transacao_Cancelar(Me)
                                MsgBox("Valores do Cheques não Conferem com o Total da Nota Fiscal.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Variaveis.frm_Nome = Me.Name
                                CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                                Exit Sub
                            End If

                        End If

                    End If

                    ' Accounting, delivery control and cost split run inside the transaction. The
                    ' cost split gets 0 for sales invoices and 1 for other notes as its first
                    ' argument.
                    Gera_Contabilizacao(Cod_Lancamento_NF, Tabela!CD_FILIAL, Tabela!CD_FORMA_PAGAMENTO)

                    Gera_Controle_Entrega(Cod_Lancamento_NF)

                    If Not X_Gerar_Outras Then
                        Call Gera_Desdobramento_Custos_Automatico(0, Cod_Lancamento_NF, 0, 0, 0)
                    Else
                        Call Gera_Desdobramento_Custos_Automatico(1, Cod_Lancamento_NF, 0, 0, 0)
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Número de Parcelas."
                    System.Windows.Forms.Application.DoEvents()
                    ' NR_PARCELAS is set to the number of installment rows counted at this point,
                    ' which includes any generated above.
                    CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " SET " & _
                                           "NR_PARCELAS = " & Busca_Count(Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF) & " " & _
                                      "WHERE (" & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")")

                    ' Observations for the redispatch carrier are updated only when no item was
                    ' flagged as an order sale.
                    If X_Venda_Ordem = False Then
                        Call Atualiza_Observacoes_Transportador_Redespacho(Tabela!CD_TRANSPORTADOR_REDESPACHO, Tabela!DS_OBS, Cod_Lancamento_NF)
                    End If

                    ' If the commit fails, the routine leaves, and none of the post-commit steps
                    ' below run.
                    If Not Transacao_Finalizar(Me) Then
                        Exit Sub
                    End If

                    Dim Ds_CEREAIS As String

                    ' The steps from here run outside the transaction, so a failure in them does
                    ' not undo the invoicing already committed.
                    Codigo_Pesquisado = Cod_Lancamento_NF
                    Ds_CEREAIS = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name,
                                                    Me.Name,
                                                    "CD_CEREAIS",
                                                    Ds_Tabela_Gerar_NF,
                                                    Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF,
                                                    "",
                                                    "")

                    ' When the note refers to a numeric CD_CEREAIS, the document number is copied
                    ' to NR_NFE of the matching cereal movement rows.
                    If IsNumeric(Ds_CEREAIS) Then

                        CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = " & _
                                        Ds_Numero_Documento & " WHERE (" & _
                                        Ds_Campo_Gerar_NF & " = " & _
                                        Ds_CEREAIS & ")")

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Parcelas Financeiras."
                    System.Windows.Forms.Application.DoEvents()
                    ' The credit-limit procedure is called only when the document has
                    ' installments, with the key, the user and the client.
                    If Busca_Count(Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF) > 0 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                        System.Windows.Forms.Application.DoEvents()
                        CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & Cod_Lancamento_NF & ", 1, 0, 0, " & Codigo_Usuario & ", " & Tabela!CD_CLIENTE)

                    End If

                    If Not X_Gerar_Outras Then

                        'Boleto Automatico
                        If Documento_Status(Cod_Lancamento_NF) = 2 Then

                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Convênio Boleto/Carteira."
                            System.Windows.Forms.Application.DoEvents()
                            Dim Ds_Numero_Convenio As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name,
                                                                                  Me.Name,
                                                                                  "CD_CONVENIO",
                                                                                  "TBL_FINANCEIRO_CARTEIRA",
                                                                                  "CD_CARTEIRA = " & Tabela!CD_CARTEIRA,
                                                                                  "",
                                                                                  "")

                            ' frm_Chamou is set before the connection object is built, because it
                            ' is passed into it as frm_Chamou_Principal.
                            frm_Chamou = Me.Name & "_Boleto_Automatico"

                            If IsNumeric(Ds_Numero_Convenio) Then

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Nosso Número."
                                System.Windows.Forms.Application.DoEvents()
                                Dim X_NossoNumero As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name,
                                                                                 Me.Name,
                                                                                 "NR_NOSSO_NUMERO_INI",
                                                                                 "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                                                 "CD_CONVENIO = " & Ds_Numero_Convenio,
                                                                                 "",
                                                                                 "")


                                ' The Conexao object hands the main form's connections,
                                ' credentials, company, branch, user and status controls to the
                                ' external bank-slip generator.
                                Dim conexao As New jalneMex.Conexao With {
                                            .X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE,
                                            .Ds_Usuario = frm_Principal.st_Usuario.Text,
                                            .Ds_Periodo = frm_Principal.st_Periodo.Text,
                                            .Ds_UF = frm_Principal.st_UF.Text,
                                            .st_Status_Principal = frm_Principal.st_Status,
                                            .Tag_Exportacao = "",
                                            .frm_Pai_Principal = frm_Principal,
                                            .CnBanco_Principal = CnBanco,
                                            .CnBanco_Log_Principal = CnBanco_Log,
                                            .X_Database_Log_Principal = X_Database_Log,
                                            .Codigo_Empresa_Principal = Codigo_Empresa,
                                            .Codigo_Filial_Principal = Codigo_Filial,
                                            .Codigo_Usuario_Principal = Codigo_Usuario,
                                            .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                                            .img_Menus_Principal = frm_Principal.img_Menus,
                                            .sta_Menu_Principal = frm_Principal.sta_Menu,
                                            .Loading_Principal = frm_Principal.Loading,
                                            .User_DB_Principal = User_DB,
                                            .Senha_DB_Principal = Senha_DB,
                                            .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio,
                                            .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
                                            .frm_Chamou_Principal = frm_Chamou
                                        }

                                Dim X_Boleto As New Boleto(conexao)
                                ' The form's Tag holds the current key while the bank slip is
                                ' generated.
                                Me.Tag = Cod_Lancamento_NF
                                Call X_Boleto.Gerar_Boleto_Bancario(Ds_Numero_Convenio,
                                                                    X_NossoNumero,
                                                                    1,
                                                                    True,
                                                                    False,
                                                                    Me.Name,
                                                                    Cod_Lancamento_NF,
                                                                    0,
                                                                    False,
                                                                    False,
                                                                    "")

                                ' The guarantor and assignor procedure runs with the agreement
                                ' code and the user after the bank slip is generated.
                                CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & Ds_Numero_Convenio & "," & Codigo_Usuario)

                            End If

                        End If

                    End If

                    If Not X_Gerar_Outras Then

                        'Atualiza Ultima Venda Cliente
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Última Venda Cliente."
                        System.Windows.Forms.Application.DoEvents()
                        ' The total goes through CDbl and has commas replaced by dots, so a value
                        ' shown as 1234,5 under a comma-decimal culture is written as 1234.5. The
                        ' date is sent as yyMMdd.
                        CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET " & _
                         "VL_ULTIMA_VENDA = " & _
                         Replace(CDbl(Tabela!VL_TOTAL), ",", ".") & ", " & _
                         "DT_ULTIMA_VENDA = '" & Format(CDate(Tabela!DT_EMISSAO), "yyMMdd") & "' " & _
                         "WHERE CD_ENTIDADE = " & Tabela!CD_CLIENTE)

                    End If

                End If

                ' The header recordset is closed only here, after its last field has been read.
                .Close()

            End With

            Tabela = Nothing

        Catch ex As Exception

            ' The rollback sits in its own Try that ignores errors, because the exception may
            ' happen before any transaction was opened.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            ' The error handler receives the message together with the method name and the form
            ' name.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & _
                             MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
