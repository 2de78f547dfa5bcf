' Cancels a billing note identified by Cod_Lancamento inside one transaction, undoing the rows
' that billing produced across many tables. Cancela_Faturamento walks the receivables tied to the
' note and deletes their settlements and dependent rows before the receivable itself. It then
' handles the linked GNRE record, abandoning the whole cancellation if that receivable already has
' settlements. Afterwards it sets the note's CD_STATUS to 1, recalculates stock per item, removes
' kardex, cash and accounting rows, and flags the order items as cancelled. Progress is written to
' the main form's status bar, with DoEvents letting the screen repaint between steps.
#Region "Imports"

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Entities
Imports Mivorio.ViaCep
Imports Mivorio.Empresaria.DBO
Imports nMivorio.Shared.Extensions

#End Region

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits Form

#Region "Menus Cancelamentos"

    ''' <summary>
    ''' Cod_Lancamento is concatenated as a number into every statement, matching CD_LANCAMENTO of
    ''' TBL_NOTAS_FATURAMENTO and the CD_NOTA_FATURAMENTO or CD_LANCAMENTO_FATURAMENTO columns of
    ''' related tables; every statement runs on ConexaoBd.CnBanco between Transacao_Iniciar and
    ''' Transacao_Finalizar or Transacao_Cancelar.
    ''' </summary>
    Private Sub Cancela_Faturamento(Cod_Lancamento As Long)
        Dim rsLocal As New ADODB.Recordset
        Dim rsMaterial As New ADODB.Recordset
        Dim Sql As String = ""
        Dim rsBaixa As ADODB.Recordset
        Dim rsBaixaGNRE As ADODB.Recordset
        Dim CodGNRE As String

        Try
            ' If the transaction cannot be started the method returns before any query or delete
            ' runs, and no message is shown here.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            With rsLocal
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos a Receber."
                Application.DoEvents()

                ' First pass: every receivable generated from this note, found through
                ' CD_NOTA_FATURAMENTO.
                Sql = "SELECT CD_LANCAMENTO " &
                      "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                      "WHERE (CD_NOTA_FATURAMENTO = " & Cod_Lancamento & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsLocal, Sql)
                Sql = String.Empty

                ' RecordCount is usable because the cursor is client-side; with zero receivables
                ' the loop is skipped and execution goes on to the GNRE lookup.
                If .RecordCount > 0 Then
                  Do While Not .EOF
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Baixa Títulos a Receber."
                    Application.DoEvents()

                    ' A fresh recordset for each receivable, closed and released at the end of the
                    ' outer iteration so the next receivable's settlements are queried anew.
                    rsBaixa = New ADODB.Recordset

                    With rsBaixa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        Sql = "SELECT CD_LANCAMENTO, NR_PARCELA, CD_ITEM " &
                              "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " &
                              "WHERE (CD_LANCAMENTO = " & rsLocal.Fields("CD_LANCAMENTO").Value & ")"

                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsBaixa, Sql)
                        Sql = String.Empty

                        ' Each settlement row, keyed by receivable, parcela and item, has its
                        ' dependent rows removed first and the settlement row itself last.
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                            ' Credit-limit and advance rows are matched on receivable, parcela and
                            ' settlement item; only advances with X_ADTO_CLIENTE = 1 are touched.
                            Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", "(CD_LANCAMENTO_CR = " & rsLocal.Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM_BAIXA = " & rsBaixa.Fields("CD_ITEM").Value & ") AND (NR_PARCELA_BAIXA = " & rsBaixa.Fields("NR_PARCELA").Value & ")")
                            Deleta_Dados("DBO.TBL_ENTIDADES_ADIANTAMENTOS", "(CD_LCTO_CR = " & rsLocal.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & rsBaixa.Fields("NR_PARCELA").Value & ") AND (CD_ITEM = " & rsBaixa.Fields("CD_ITEM").Value & ") AND (X_ADTO_CLIENTE = 1)")

                            ' Cost breakdown rows of origin 11 belonging to this settlement.
                            Deleta_Dados("DBO.TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & rsLocal.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & rsBaixa.Fields("NR_PARCELA").Value & ") AND (CD_ITEM_PARCELA = " & rsBaixa.Fields("CD_ITEM").Value & ") AND (CD_ORIGEM = 11)")

                            ' The first delete targets the exact settlement item; the second uses
                            ' only receivable and parcela, so it also clears other settlements of
                            ' the same parcela. Moving on with MoveNext still works because
                            ' rsBaixa holds a client-side copy already fetched.
                            Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "(CD_LANCAMENTO = " & rsLocal.Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM = " & rsBaixa.Fields("CD_ITEM").Value & ") AND (NR_PARCELA = " & rsBaixa.Fields("NR_PARCELA").Value & ")")
                            Deleta_Dados("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "(CD_LANCAMENTO = " & rsLocal.Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & rsBaixa.Fields("NR_PARCELA").Value & ")")
                                .MoveNext()
                            Loop
                        End If
                    End With

                    ' With settlements gone, receipts, parcela history, agenda entries and
                    ' parcelas are removed before the receivable header on the next statement,
                    ' child rows ahead of the parent.
                    Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", rsLocal.Fields("CD_LANCAMENTO").Value)
                    Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO", "CD_LANCAMENTO", rsLocal.Fields("CD_LANCAMENTO").Value)
                    Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_LANCAMENTO_CR", rsLocal.Fields("CD_LANCAMENTO").Value)
                    Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO ", rsLocal.Fields("CD_LANCAMENTO").Value)

                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = " & rsLocal.Fields("CD_LANCAMENTO").Value & ")", Nothing, -1)

                    ' Closed inside the outer loop because rsBaixa is re-created for every
                    ' receivable.
                    rsBaixa.Close()
                    rsBaixa = Nothing
                    .MoveNext()
                  Loop
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código GNRE."
                Application.DoEvents()

                ' Looks up the GNRE tied to this note; the IsNumeric test below decides whether
                ' the GNRE branch runs or the method goes straight to the status update.
                CodGNRE = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_GNRE", "TBL_NOTAS_FATURAMENTO_GNRE", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")

                If IsNumeric(CodGNRE) Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Financeiro GNRE."
                    Application.DoEvents()

                    ' rsLocal is reused for the GNRE receivables, and an ADO recordset has to be
                    ' closed before it can be opened again.
                    If rsLocal.State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    Sql = "SELECT CD_LANCAMENTO " &
                          "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER " &
                          "WHERE (CD_GNRE = " & CodGNRE & ")"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsLocal, Sql)
                    Sql = String.Empty

                    ' When no receivable carries this CD_GNRE, only the GNRE record itself is
                    ' deleted further down.
                    If .RecordCount > 0 Then
                        rsBaixaGNRE = New ADODB.Recordset

                        With rsBaixaGNRE
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Sql = "SELECT CD_LANCAMENTO " &
                                  "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " &
                                  "WHERE (CD_LANCAMENTO = " & rsLocal.Fields("CD_LANCAMENTO").Value & ")"

                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsBaixaGNRE, Sql)
                            Sql = String.Empty

                            ' No settlements found: the agenda, receipt and parcela rows of the
                            ' GNRE receivable are removed, then every receivable with this CD_GNRE
                            ' is deleted.
                            If .RecordCount = 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Excluindo Financeiro GNRE."
                                Application.DoEvents()

                                Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_LANCAMENTO_CR", rsLocal.Fields("CD_LANCAMENTO").Value)
                                Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", rsLocal.Fields("CD_LANCAMENTO").Value)
                                Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", rsLocal.Fields("CD_LANCAMENTO").Value)

                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_GNRE = " & CodGNRE & ")", Nothing, -1)
                            End If

                            ' Settlements exist: the cancellation stops here. Transacao_Cancelar
                            ' runs before the warning, so the deletions from the first pass are
                            ' undone together with the rest.
                            If .RecordCount > 0 Then
                                Transacao_Cancelar(Me)

                                MsgBox("Atenção! Titulo já baixado pelo Financeiro da GNRE! Para Cancelar Cancele a Baixa do Titulo da GNRE.", vbExclamation, My.Application.Info.Title)
                                frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
                                Application.DoEvents()

                                ' Both open recordsets are closed before the early exit, since the
                                ' normal cleanup further down is skipped.
                                .Close()
                                rsLocal.Close()
                                Exit Sub
                            End If

                            .Close()
                            rsBaixaGNRE = Nothing
                        End With
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo GNRE."
                    Application.DoEvents()

                    ' The GNRE record is deleted after its receivables, and this point is reached
                    ' only when none of them had settlements.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_GNRE WHERE (CD_GNRE = " & CodGNRE & ")", Nothing, -1)
                End If

                ' rsLocal is closed and released here, after either the receivable pass or the
                ' GNRE pass last used it.
                .Close()
                rsLocal = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Documento."
            Application.DoEvents()

            ' The note row is kept; only its CD_STATUS changes to 1, and GravarMD5 is called right
            ' after with the same key and table.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 1 WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")", Nothing, -1)
            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento}", "TBL_NOTAS_FATURAMENTO", "")

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque."
            Application.DoEvents()

            rsMaterial = New ADODB.Recordset

            With rsMaterial
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' One row per note item, carrying the company, branch, emission date, lot,
                ' warehouse and material needed for the stock recalculation calls.
                Sql = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID, " &
                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ALMOXARIFADO, " &
                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LOTE, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, " &
                             "DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, " &
                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " &
                      "FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_ITENS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " &
                      "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & Cod_Lancamento & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsMaterial, Sql)
                Sql = String.Empty

                If rsMaterial.RecordCount > 0 Then
                    Do While Not rsMaterial.EOF
                        ' Arguments in order: company, origin 41, note code, item id, emission
                        ' date formatted yyMMdd as a quoted string, branch and material. A note
                        ' with three items runs this procedure three times, once per item.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rsMaterial.Fields("CD_EMPRESA").Value & ", " &
                                                                                   "41," & rsMaterial.Fields("CD_LANCAMENTO").Value & ", " & rsMaterial.Fields("CD_ID").Value & ", " &
                                                                                   "'" & Format(rsMaterial.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & rsMaterial.Fields("CD_FILIAL").Value & ", " &
                                                                                   "" & rsMaterial.Fields("CD_MATERIAL").Value, Nothing, -1)

                        ' These four deletes filter only on origin 41 and the note code, with no
                        ' item column, so the first item's iteration removes the kardex rows of
                        ' the whole note and later iterations find none left.
                        ConexaoBd.CnBanco.Execute("DELETE FROM  " & vbTab &
                                                               "DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & vbTab &
                                                               "  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")", Nothing, -1)

                        ConexaoBd.CnBanco.Execute("DELETE FROM  " & vbTab &
                                                              "DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & vbTab &
                                                              "  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")", Nothing, -1)

                        ConexaoBd.CnBanco.Execute("DELETE FROM  " & vbTab &
                                                              "DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES  " & vbTab &
                                                              "  WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")", Nothing, -1)

                        ConexaoBd.CnBanco.Execute("DELETE FROM  " & vbTab &
                                                              "DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO " &
                                                              "WHERE (CD_ORIGEM = 41) AND (CD_LANCAMENTO = " & Cod_Lancamento & ")", Nothing, -1)

                        ' Lot and warehouse balances are recalculated only when the item has a
                        ' numeric code; a Null lot or warehouse fails IsNumeric and the call is
                        ' skipped.
                        If IsNumeric(rsMaterial.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & rsMaterial.Fields("CD_LOTE").Value & ", " & rsMaterial.Fields("CD_MATERIAL").Value, Nothing, -1)
                        End If

                        If IsNumeric(rsMaterial.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & rsMaterial.Fields("CD_ALMOXARIFADO").Value & ", " & rsMaterial.Fields("CD_MATERIAL").Value, Nothing, -1)
                        End If

                        rsMaterial.MoveNext()
                    Loop
                End If

                .Close()
                rsMaterial = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamento Caixa."
            Application.DoEvents()

            ' Cash-account entries created for this note, found by CD_NOTA_FATURAMENTO.
            Dim adoTecLoc As New ADODB.Recordset

            With adoTecLoc
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_LANCAMENTO " &
                      "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " &
                      "WHERE (CD_NOTA_FATURAMENTO = " & Cod_Lancamento & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, adoTecLoc, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Lançamento Contábil - Caixa."
                        Application.DoEvents()

                        ' For each cash entry, its accounting postings of origin 3 are deleted
                        ' before the entry itself.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & " AND CD_ORIGEM = 3", Nothing, -1)

                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Caixa."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value, Nothing, -1)

                        .MoveNext()
                    Loop
                End If

                .Close()
                adoTecLoc = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Contabilização do Lançamento."
            Application.DoEvents()

            ' Accounting postings of origin 1 are keyed directly by the note code, unlike the
            ' origin 3 postings above, which use the cash entry's own code.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 1", Nothing, -1)

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Relacionados."
            Application.DoEvents()

            ' Delivery control, origin 2 cost breakdowns, note messages and credit-limit rows that
            ' reference the note.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTROLE_ENTREGAS WHERE CD_NOTA_FATURAMENTO = " & Cod_Lancamento, Nothing, -1)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE CD_LANCAMENTO = " & Cod_Lancamento & " AND CD_ORIGEM = 2", Nothing, -1)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE CD_LANCAMENTO = " & Cod_Lancamento, Nothing, -1)
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_Lancamento, Nothing, -1)

            Dim CodSafra As String
            ' When the note points at a numeric CD_CEREAIS, that movement has NR_NFE cleared and
            ' CD_STATUS set to 4.
            CodSafra = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CEREAIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento, "", "")

            If IsNumeric(CodSafra) Then
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = NULL, CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & CodSafra & ")", Nothing, -1)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Itens Pedido Parcial."
            Application.DoEvents()

            ' Order items billed by this note are flagged with X_CANCELADO = 1 instead of being
            ' deleted.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_FATURAMENTO SET X_CANCELADO = 1 WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_Lancamento, Nothing, -1)

            ' The commit happens only here, after every step succeeded; the GNRE early exit and
            ' the Catch block both cancel instead.
            Transacao_Finalizar(Me)

        Catch ex As Exception
            ' An exception from any step rolls back the whole cancellation, then the message plus
            ' this method's name go to Trata_Erros with the form name.
            Transacao_Cancelar(Me)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
