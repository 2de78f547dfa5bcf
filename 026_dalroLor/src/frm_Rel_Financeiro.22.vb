' Builds the current-account statement for the financial reports form. Extrato_Conta_Corrente
' first validates the date range and the filter boxes. It then builds twenty SQL WHERE fragments,
' one per source of money movement, and narrows each fragment only with the filters whose columns
' exist in that source. The fragments feed INSERT ... SELECT statements that copy settlements,
' interest, fines, discounts, other additions and deductions, transfers, daily entries and cheque
' movements into TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE, tagging every row with the current user's
' code and an origin code. SP_SALDO_EXTRATO_CONTA_CORRENTE then runs, DS_HISTORICO is assembled
' from TBL_CONTABIL_HISTORICO flags, and Relatorio is called. Lista_Codigos_Valida holds each
' filter text to semicolon-separated whole numbers before that text is spliced into SQL.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Reflection
Imports Mivorio.Empresarial
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI
Imports nMivorio.Feed
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities
Imports System.Xml.Serialization
Imports jalneMex
Imports Mivorio.Empresarial.TalsaRo.Bibliotecas.Entities
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.TalsaRo.Bibliotecas
Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.TalsaRo.Bibliotecas.Impressoes.Repositorio
Imports Mivorio.Empresarial.UI.Classes
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.Repositorios
Imports Mivorio.Empresarial.Design

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the current user's slice of TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE and then calls
    ''' Relatorio. The steps run in a fixed order. Inputs are validated and TMP_SALDO_CONTA_CORRENTE
    ''' is refreshed through Calcula_Saldo_Conta_Corrente. The WHERE fragments are built and the
    ''' user's old extract rows are deleted. The inserts chosen by the cheque combos run, followed
    ''' by SP_SALDO_EXTRATO_CONTA_CORRENTE and the cash-conference rows. Finally DS_HISTORICO is
    ''' decorated. An exception anywhere jumps to the Catch. Rows already inserted for this user
    ''' then stay in the table until the delete step of the next run removes them.
    ''' </summary>
    Private Sub Extrato_Conta_Corrente()
        Try
            ' IsDate here and CDate below both read the text with the current culture, so a text
            ' accepted here converts the same way later. An invalid start date only places a mark
            ' through Provider_Erro. The method keeps going so that every problem is marked before
            ' the single check further down decides whether to stop.
            If IsDate(txt_DtInicial.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The final date gets the same check. Both boxes are inspected in one pass, so the
            ' user sees every mark together rather than one at a time.
            If IsDate(txt_DtFinal.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The order test runs only when both texts are dates, so CDate never receives an
            ' invalid string here. Equal start and final dates pass. Only a final date strictly
            ' earlier than the start is rejected, and the mark goes on the start date box, not on
            ' the final one.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final Inferior a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' With the X_Conta_Corrente_Obrigatorio setting on, the account box must hold a value
            ' IsNumeric accepts. An empty box fails. A semicolon list such as 1;2 also fails
            ' IsNumeric, so with the setting on only one account can be filtered at a time, even
            ' though the list check below would accept that list.
            If X_Conta_Corrente_Obrigatorio = True Then
                If IsNumeric(txt_Conta_Corrente.Text) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Conta Corrente é Obrigatório de Acordo com as Configurações Padrão do Sistema" & vbNewLine & "Verifique as Configurações Padrão do Sistema.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' With the setting off, Provider_Erro is called for the account box with an empty
                ' message instead of an error text. The account filter is then optional, and only
                ' the list check further down applies to that box.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' This is the single stopping point for the marks set above. If Verifica_ErrorProvider
            ' returns True for this form, the user is warned and Seta_Foco_Erro is called. The
            ' method then returns before Loading_Inicia or any database statement runs, so nothing
            ' is written for an invalid request.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' Every box tested here is later spliced verbatim into SQL text, with Replace turning
            ' each semicolon into an OR comparison. Lista_Codigos_Valida accepts only a blank box
            ' or semicolon-separated whole numbers, so each generated predicate is a plain numeric
            ' equality list. Any other text stops the run here with a single message that does not
            ' name the offending box.
            If Not (Lista_Codigos_Valida(ed_Empresa.Text) AndAlso Lista_Codigos_Valida(ed_Filial.Text) AndAlso Lista_Codigos_Valida(txt_Conta_Corrente.Text) AndAlso Lista_Codigos_Valida(txt_Tipo_Conta_Corrente.Text) AndAlso Lista_Codigos_Valida(txt_Conta_Contabil.Text) AndAlso Lista_Codigos_Valida(txt_NrCheque.Text) AndAlso Lista_Codigos_Valida(txt_Carteira.Text) AndAlso Lista_Codigos_Valida(txt_FrPagto.Text) AndAlso Lista_Codigos_Valida(txt_Historico.Text)) Then
                MsgBox("Os filtros aceitam somente códigos numéricos separados por ponto e vírgula.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' This return also comes before Loading_Inicia, so neither temporary table is
                ' touched when a filter is rejected.
                Exit Sub
            End If

            ' Loading_Inicia is paired with Loading_Fim further down. Everything between the two
            ' calls is the slow database phase. The early returns above happen before this pair
            ' starts, so they never leave a loading state open.
            Call Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Desabilitando Gatilho."
            ' Application.DoEvents after each status text lets the status bar repaint before the
            ' next blocking CnBanco.Execute call. The same pattern precedes every statement in
            ' this method, so the user can follow which source is being copied.
            Application.DoEvents()
            ' Disabling a trigger applies to the whole temporary table, not only to this user's
            ' rows. It happens before the mass INSERT ... SELECT statements below, so none of
            ' those inserts fires TRG_TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE_REG_INSERIR while it
            ' stays disabled.
            CnBanco.Execute("ALTER TABLE dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE DISABLE TRIGGER TRG_TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE_REG_INSERIR")


            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' TMP_SALDO_CONTA_CORRENTE is partitioned by CD_USUARIO. Only the current user's rows
            ' are removed, and other users' rows are left in place. The delete runs right before
            ' Calcula_Saldo_Conta_Corrente is called with the start date of the statement.
            CnBanco.Execute("DELETE FROM DBO.TMP_SALDO_CONTA_CORRENTE WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ")")

            ' The call receives the start date converted to Date, this form's name as text, and
            ' the raw account box text, which may be a semicolon list. It also receives the
            ' selected index of the cheque-transfer combo, the same index that decides
            ' sSomente_Cheques_Verdadeiros just below.
            Call Calcula_Saldo_Conta_Corrente(CDate(txt_DtInicial.Text), "frm_Rel_Financeiro", txt_Conta_Corrente.Text, cmb_Transferencia_Cheques.SelectedIndex)

            ' These are twenty WHERE fragments, one per INSERT source. Each starts as Nothing,
            ' receives its date range below, and then collects AND conditions from the filters
            ' that apply to that source. Keeping one string per source lets a filter skip sources
            ' that lack its column. For example, carteira and payment form never reach transfers,
            ' daily entries or cheque movements.
            Dim ult_data_titulo_areceber, ult_data_baixa_areceber, ult_data_titulo_areceber_pdv, ult_data_transferencia_entrada, ult_data_lancamentos_diarios_entrada, ult_data_baixa_areceber_juro_multa, ult_data_baixa_areceber_desconto As String
            Dim ult_data_cheque_recebido_movimentacao_entrada, ult_data_cheque_emitido_movimentacao_entrada, ult_data_baixa_areceber_outros_acrescimos, ult_data_baixa_areceber_outras_deducoes As String
            Dim ult_data_baixa_apagar, ult_data_transferencia_saida, ult_data_lancamentos_diarios_saida, ult_data_cheque_recebido_movimentacao_saida, ult_data_cheque_emitido_movimentacao_saida As String
            Dim ult_data_baixa_apagar_juro_multa, ult_data_baixa_apagar_desconto, ult_data_baixa_apagar_outros_acrescimos, ult_data_baixa_apagar_outras_deducoes As String

            ' This extra condition is appended only to the four transfer INSERTs, after their
            ' closing parenthesis. It stays empty unless the cheque-transfer combo is at index 0.
            Dim sSomente_Cheques_Verdadeiros As String = ""

            ' At index 0 the transfer inserts keep only transfers whose NR_CHEQUE is NULL, so any
            ' transfer carrying a cheque number is left out of the statement. Any other index adds
            ' nothing, and transfers with and without a cheque number are both copied.
            If cmb_Transferencia_Cheques.SelectedIndex = 0 Then
                sSomente_Cheques_Verdadeiros = "AND (NR_CHEQUE IS NULL)"
            End If

            ' cmb_Data_Filtrar picks the date that bounds each source. Index 0 uses each table's
            ' own movement date: emission, receipt, payment, transfer or entry date. Any other
            ' index uses the reconciliation date column instead. The same index is written into
            ' ORIGEM_DATA on every inserted row, so each extract row records which date mode
            ' selected it.
            If cmb_Data_Filtrar.SelectedIndex = 0 Then
                ' Both dates are rendered with Format as yyyy-MM-dd, a fixed year-first text that
                ' does not depend on the culture CDate used to read the boxes. The text is wrapped
                ' in CONVERT(DATETIME, ..., 102), the year-first ANSI style, and BETWEEN includes
                ' both ends. The table name qualifying each column matters: the Conferência Caixa
                ' branch later rewrites table names inside the daily-entry fragments with Replace.
                ult_data_titulo_areceber = "(SRE_FINANCEIRO_TITULOS_ARECEBER_PDV.DT_EMISSAO                                 BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_RECEBIMENTO                   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_titulo_areceber_pdv = "(SRE_FINANCEIRO_TITULOS_ARECEBER_PDV.DT_EMISSAO                              BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' Transfer and daily-entry dates are cast to DATE before the comparison. An entry
                ' stamped at any hour of the final day therefore still falls inside the range. The
                ' other movement dates in this block are compared as stored.
                ult_data_transferencia_entrada = "(CAST(SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS.DT_TRANSFERENCIA AS DATE)     BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_lancamentos_diarios_entrada = "(CAST(SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS.DT_RECEBIMENTO AS DATE) BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' The interest/fine, discount and both other-additions/deductions fragments bound
                ' the same DT_RECEBIMENTO column as the main receivable fragment. Separate strings
                ' are still needed because later filters differ between them, for example the
                ' branch column chosen for the other-additions/deductions fragments. Each INSERT
                ' also adds its own amount test to its fragment.
                ult_data_baixa_areceber_juro_multa = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_RECEBIMENTO             BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_desconto = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_RECEBIMENTO         BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' Cheque movements are bounded by DT_LANCAMENTO of the entry and exit tables. The
                ' cheque INSERTs below also store that same date as DT_PAGAMENTO in the extract.
                ult_data_cheque_recebido_movimentacao_entrada = "(SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_ENTRADA.DT_LANCAMENTO          BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_cheque_emitido_movimentacao_entrada = "(SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_ENTRADA.DT_LANCAMENTO           BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_outros_acrescimos = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_RECEBIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_outras_deducoes = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_RECEBIMENTO   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' All five payable fragments bound DT_PAGAMENTO of the same payments table. They
                ' differ only in the filters added later and in the positive-amount test each
                ' payable INSERT adds.
                ult_data_baixa_apagar = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_PAGAMENTO                   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_transferencia_saida = "(CAST(SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS.DT_TRANSFERENCIA AS DATE) BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_lancamentos_diarios_saida = "(CAST(SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS.DT_PAGAMENTO AS DATE) BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_juro_multa = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_PAGAMENTO             BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_desconto = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_PAGAMENTO         BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_cheque_recebido_movimentacao_saida = "(SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_SAIDA.DT_LANCAMENTO      BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_cheque_emitido_movimentacao_saida = "(SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_SAIDA.DT_LANCAMENTO       BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_outros_acrescimos = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_outras_deducoes = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_PAGAMENTO   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            Else
                ' In reconciliation mode each source is bounded by its reconciliation date. A row
                ' whose reconciliation date is NULL never satisfies BETWEEN, so in this mode only
                ' rows reconciled inside the range can appear, whatever cmb_Exibir_Conciliados
                ' says.
                ult_data_titulo_areceber = "(SRE_FINANCEIRO_TITULOS_ARECEBER_PDV.DT_CONCILIACAO                             BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_CONCILIACAO                   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_titulo_areceber_pdv = "(SRE_FINANCEIRO_TITULOS_ARECEBER_PDV.DT_CONCILIACAO                          BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' Transfers carry two reconciliation dates. Incoming transfers are bounded here by
                ' DT_CONCILIACAO_DESTINO. The transfer INSERTs below pick which of the two dates
                ' to copy into DT_CONCILIACAO depending on CD_OPERACAO, so the copied date is not
                ' always the one used for this bound.
                ult_data_transferencia_entrada = "(SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS.DT_CONCILIACAO_DESTINO             BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_lancamentos_diarios_entrada = "(SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS.DT_CONCILIACAO               BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_juro_multa = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_CONCILIACAO             BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_desconto = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_CONCILIACAO         BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_cheque_recebido_movimentacao_entrada = "(SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_ENTRADA.DT_CONCILIACAO         BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_cheque_emitido_movimentacao_entrada = "(SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_ENTRADA.DT_CONCILIACAO          BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_outros_acrescimos = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_CONCILIACAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_areceber_outras_deducoes = "(SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER.DT_CONCILIACAO   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_CONCILIACAO                     BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' Outgoing transfers are bounded by DT_CONCILIACAO_ORIGEM, the counterpart of the
                ' incoming side's DT_CONCILIACAO_DESTINO.
                ult_data_transferencia_saida = "(SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS.DT_CONCILIACAO_ORIGEM              BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_lancamentos_diarios_saida = "(SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS.DT_CONCILIACAO               BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_juro_multa = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_CONCILIACAO               BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_desconto = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_CONCILIACAO           BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ' Outgoing received-cheque movements are bounded by DT_CONCILIACAO_DESTINO,
                ' whereas the other three cheque fragments use plain DT_CONCILIACAO. The matching
                ' INSERT still copies the table's DT_CONCILIACAO into the extract.
                ult_data_cheque_recebido_movimentacao_saida = "(SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_SAIDA.DT_CONCILIACAO_DESTINO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_cheque_emitido_movimentacao_saida = "(SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_SAIDA.DT_CONCILIACAO          BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_outros_acrescimos = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_CONCILIACAO   BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                ult_data_baixa_apagar_outras_deducoes = "(SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_CONCILIACAO     BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' cmb_Filtra_Empresa_Conta_Corrente decides what the company filter compares. Index 0
            ' compares CD_EMPRESA_CONTA_CORRENTE, the company tied to the account; any other index
            ' compares the record's own CD_EMPRESA. In both modes the filter reaches nineteen
            ' fragments. ult_data_titulo_areceber never receives a company, branch, account or
            ' account-type condition; only carteira, payment form, reconciliation, advance and
            ' history filters narrow it.
            If cmb_Filtra_Empresa_Conta_Corrente.SelectedIndex = 0 Then
                If Trim(ed_Empresa.Text) <> "" Then
                    ' Example: ed_Empresa holding 1;3 appends AND (CD_EMPRESA_CONTA_CORRENTE = 1
                    ' OR CD_EMPRESA_CONTA_CORRENTE = 3). The outer parentheses keep the OR list
                    ' from binding to the surrounding AND chain. The runs of spaces sit inside the
                    ' SQL text and do not change its meaning.
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_EMPRESA_CONTA_CORRENTE = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA_CONTA_CORRENTE = ") & ")"
                End If

                ' This is the branch filter in account-company mode. Most sources compare the
                ' record's CD_FILIAL. For outgoing and incoming transfers and the four
                ' other-additions/deductions fragments, the column depends on
                ' cmb_Exibir_Todas_Filiais, as handled just below.
                If Trim(ed_Filial.Text) <> "" Then
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ' cmb_Filtra_Empresa_Conta_Corrente is already 0 inside this block, so the
                    ' choice rests on cmb_Exibir_Todas_Filiais. At index 0 outgoing transfers are
                    ' matched by the branch that owns the account, CD_FILIAL_CONTA_CORRENTE. At
                    ' any other index they are matched by the transfer's own CD_FILIAL.
                    If cmb_Exibir_Todas_Filiais.SelectedIndex = 0 AndAlso cmb_Filtra_Empresa_Conta_Corrente.SelectedIndex = 0 Then
                        ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_FILIAL_CONTA_CORRENTE = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL_CONTA_CORRENTE = ") & ")"
                    Else
                        ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    End If
                    ' String.Format builds the same AND (CD_FILIAL = a OR CD_FILIAL = b) text as
                    ' the concatenations around it. The {0} slot receives the Replace result.
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & String.Format(" AND (CD_FILIAL = {0})", Replace(ed_Filial.Text, ";", " OR CD_FILIAL = "))
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ' The same column choice is applied to incoming transfers and to the four
                    ' other-additions/deductions fragments. With index 0 all of these follow the
                    ' account's branch, and with any other index they all follow the record's
                    ' branch.
                    If cmb_Exibir_Todas_Filiais.SelectedIndex = 0 AndAlso cmb_Filtra_Empresa_Conta_Corrente.SelectedIndex = 0 Then
                        ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_FILIAL_CONTA_CORRENTE = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL_CONTA_CORRENTE = ") & ")"
                        ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & "                                     AND (CD_FILIAL_CONTA_CORRENTE = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL_CONTA_CORRENTE = ") & ")"
                        ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "                                     AND (CD_FILIAL_CONTA_CORRENTE = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL_CONTA_CORRENTE = ") & ")"
                        ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & "                                     AND (CD_FILIAL_CONTA_CORRENTE = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL_CONTA_CORRENTE = ") & ")"
                        ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "                                     AND (CD_FILIAL_CONTA_CORRENTE = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL_CONTA_CORRENTE = ") & ")"
                    Else
                        ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                        ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                        ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                        ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                        ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    End If
                    ' Daily entries, interest/fine, discount and all four cheque-movement
                    ' fragments use CD_FILIAL here whatever cmb_Exibir_Todas_Filiais says.
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & String.Format(" AND (CD_FILIAL = {0})", Replace(ed_Filial.Text, ";", " OR CD_FILIAL = "))
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                End If
            Else
                ' In record-company mode, every fragment except ult_data_titulo_areceber compares
                ' its own CD_EMPRESA with the list, using the same OR expansion shown above.
                If Trim(ed_Empresa.Text) <> "" Then
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                End If

                ' In record-company mode the branch list goes into eighteen fragments
                ' unconditionally, always on CD_FILIAL. The outgoing-transfer fragment is the only
                ' one gated again, just below.
                If Trim(ed_Filial.Text) <> "" Then
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ' Outgoing transfers get the branch condition only when the company combo is
                    ' at index 1. At any other non-zero index they are filtered by company but not
                    ' by branch, while incoming transfers are still filtered by branch.
                    If cmb_Filtra_Empresa_Conta_Corrente.SelectedIndex = 1 Then
                        ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    End If
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                End If
            End If

            ' The account list reaches the nineteen fragments that carry CD_CONTA_CORRENTE. An
            ' empty box adds no condition, and every account passes. With
            ' X_Conta_Corrente_Obrigatorio on, the box holds a single number by the time control
            ' gets here.
            If Trim(txt_Conta_Corrente.Text) <> "" Then
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_CONTA_CORRENTE = " & Replace(txt_Conta_Corrente.Text, ";", " OR CD_CONTA_CORRENTE = ") & ")"
            End If

            ' The account-type list is applied to the same nineteen fragments as the account
            ' filter, with the same OR expansion.
            If Trim(txt_Tipo_Conta_Corrente.Text) <> "" Then
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_TIPO_CONTA_CORRENTE = " & Replace(txt_Tipo_Conta_Corrente.Text, ";", " OR CD_TIPO_CONTA_CORRENTE = ") & ")"
            End If

            ' The ledger-account list skips the four cheque-movement fragments, so those movements
            ' still appear when this box is filled. For the interest, fine, discount and
            ' other-additions/deductions sources, the test reads the source row's
            ' CD_CONTA_CONTABIL. The extract itself stores a different ledger column for those
            ' rows, for example CD_CONTA_CTB_JURO_REC.
            If Trim(txt_Conta_Contabil.Text) <> "" Then
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_CONTA_CONTABIL = " & Replace(txt_Conta_Contabil.Text, ";", " OR CD_CONTA_CONTABIL = ") & ")"
            End If

            ' For the cheque-number list, settlement, transfer and daily-entry sources compare
            ' NR_CHEQUE, and the four cheque-movement sources compare NR_DOCUMENTO. The cheque
            ' INSERTs below copy NR_DOCUMENTO but leave NR_CHEQUE unfilled in the extract.
            If Trim(txt_NrCheque.Text) <> "" Then
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ' Example: txt_NrCheque holding 100;101 appends AND (NR_DOCUMENTO = 100 OR
                ' NR_DOCUMENTO = 101) to the cheque-movement fragments, and the NR_CHEQUE form of
                ' the same list to the others.
                ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (NR_DOCUMENTO = " & Replace(txt_NrCheque.Text, ";", " OR NR_DOCUMENTO = ") & ")"
                ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (NR_DOCUMENTO = " & Replace(txt_NrCheque.Text, ";", " OR NR_DOCUMENTO = ") & ")"
                ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (NR_DOCUMENTO = " & Replace(txt_NrCheque.Text, ";", " OR NR_DOCUMENTO = ") & ")"
                ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (NR_DOCUMENTO = " & Replace(txt_NrCheque.Text, ";", " OR NR_DOCUMENTO = ") & ")"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (NR_CHEQUE = " & Replace(txt_NrCheque.Text, ";", " OR NR_CHEQUE = ") & ")"
            End If

            ' The carteira and payment-form lists reach only the twelve title and settlement
            ' fragments. Transfers, daily entries and cheque movements carry no such condition and
            ' are copied whatever these boxes contain. Those INSERTs write fixed values such as -1
            ' or 0 into the carteira and payment-form columns.
            If Trim(txt_Carteira.Text) <> "" Then
                ult_data_titulo_areceber = ult_data_titulo_areceber & "                                       AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If


            ' The payment-form list goes into the same twelve fragments as the carteira filter,
            ' using the same OR expansion on CD_FORMA_PAGAMENTO.
            If Trim(txt_FrPagto.Text) <> "" Then
                ult_data_titulo_areceber = ult_data_titulo_areceber & "                                       AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            ' Index 1 keeps only rows that have a reconciling user. Index 2 keeps only rows
            ' without one. Any other index adds nothing, so reconciled and unreconciled rows both
            ' appear. All twenty fragments receive the same condition for the chosen index.
            Select Case cmb_Exibir_Conciliados.SelectedIndex
                Case 1
                    ult_data_titulo_areceber = ult_data_titulo_areceber & "                                       AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_USUARIO_CONCILIACAO IS NOT NULL)"
                ' Case 2 is the exact complement of case 1. With all other filters equal, the rows
                ' of index 1 and index 2 together are the rows index 0 would show.
                Case 2
                    ult_data_titulo_areceber = ult_data_titulo_areceber & "                                       AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "                                   AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "                                   AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "                                   AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "                                   AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_USUARIO_CONCILIACAO IS NULL)"
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (CD_USUARIO_CONCILIACAO IS NULL)"
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The extract rows are partitioned by CD_USUARIO as well. Deleting this user's slice
            ' right before the inserts keeps a second run from doubling the lines, and other
            ' users' rows stay in place.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ")")

            ' For the Conferência Caixa report, the settlement and title fragments are limited to
            ' records whose CD_USUARIO equals Codigo_Usuario. The daily-entry fragments are
            ' changed so the regular daily-entry tables exclude rows tied to a PDV conference.
            ' Transfers and cheque movements are not touched by this branch. Any other report text
            ' skips this Select entirely.
            Select Case cmb_Relatorio.Text
                Case "Conferência Caixa"
                    ' Each pair of branches differs only by the leading AND, which joins the new
                    ' condition to the ones the fragment already holds. Replace on the user code
                    ' changes the text only if that code's text contains semicolons.
                    If ult_data_baixa_areceber IsNot Nothing Then
                        ult_data_baixa_areceber = ult_data_baixa_areceber & "                     AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_areceber = ult_data_baixa_areceber & "                     (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_titulo_areceber_pdv IsNot Nothing Then
                        ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                 AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                 (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_apagar IsNot Nothing Then
                        ult_data_baixa_apagar = ult_data_baixa_apagar & "                     AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_apagar = ult_data_baixa_apagar & "                     (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    ' The receivable interest/fine fragment receives the user condition once, and
                    ' both the CRJ and CRM inserts inherit it. The payable interest/fine fragment
                    ' does the same for CPJ and CPM.
                    If ult_data_baixa_areceber_juro_multa IsNot Nothing Then
                        ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "         AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "         (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_areceber_desconto IsNot Nothing Then
                        ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & " AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & " (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_apagar_juro_multa IsNot Nothing Then
                        ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "         AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "         (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_apagar_desconto IsNot Nothing Then
                        ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & " AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & " (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    ' Daily entries are not filtered by user. Instead, rows with a
                    ' CD_PDV_CONFERENCIA are kept out of the regular LDe and LDs inserts. After
                    ' the balance procedure, the same fragment text is rewritten into a CD_PDV IS
                    ' NULL test against the PDV tables.
                    If ult_data_lancamentos_diarios_entrada IsNot Nothing Then
                        ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & " AND (CD_PDV_CONFERENCIA IS NULL)"
                    Else
                        ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & " (CD_PDV_CONFERENCIA IS NULL)"
                    End If

                    If ult_data_lancamentos_diarios_saida IsNot Nothing Then
                        ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & " AND (CD_PDV_CONFERENCIA IS NULL)"
                    Else
                        ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & " (CD_PDV_CONFERENCIA IS NULL)"
                    End If

                    If ult_data_baixa_areceber_outros_acrescimos IsNot Nothing Then
                        ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_areceber_outras_deducoes IsNot Nothing Then
                        ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & " AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & " (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_apagar_outros_acrescimos IsNot Nothing Then
                        ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If

                    If ult_data_baixa_apagar_outras_deducoes IsNot Nothing Then
                        ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & " AND (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    Else
                        ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & " (CD_USUARIO = " & Replace(CStr(Codigo_Usuario), ";", " OR CD_USUARIO = ") & ")"
                    End If
            End Select

            ' The customer-advance filter reaches fifteen fragments. It skips outgoing transfers
            ' and all four cheque movements, so those rows are copied unchanged when only customer
            ' advances are requested.
            If cmb_Exibir_Somente_Adto_Cliente.SelectedIndex = 1 Then
                ult_data_titulo_areceber = ult_data_titulo_areceber & "                                       AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_transferencia_entrada = ult_data_transferencia_entrada & "                                     AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)"
            End If

            ' The supplier-advance filter also reaches fifteen fragments, but the transfer side is
            ' swapped: outgoing transfers are filtered here and incoming ones are not. Cheque
            ' movements are again left out. With both advance combos at index 1, both conditions
            ' apply together on every fragment that receives both.
            If cmb_Exibir_Somente_Adto_Fornecedor.SelectedIndex = 1 Then
                ult_data_titulo_areceber = ult_data_titulo_areceber & "                                       AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_areceber = ult_data_baixa_areceber & "                                     AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "                                 AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "                                   AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "                         AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "                 AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_apagar = ult_data_baixa_apagar & "                                     AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_transferencia_saida = ult_data_transferencia_saida & "                                     AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "                                   AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "                         AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "                 AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "     AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (X_CONTA_ADIANTAMENTO = 1)"
                ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "     AND (X_CONTA_ADIANTAMENTO = 1)"
            End If

            ' The history-code list is added to all twenty fragments. Example: 10;20 yields AND
            ' (CD_HISTORICO = 10 OR CD_HISTORICO = 20). The test reads the source row's
            ' CD_HISTORICO, while the interest, fine and discount INSERTs store their own history
            ' columns. Those extract rows can therefore show a code different from the one that
            ' matched.
            If Trim(txt_Historico.Text) <> "" Then
                If ult_data_titulo_areceber IsNot Nothing Then
                    ult_data_titulo_areceber = ult_data_titulo_areceber & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_titulo_areceber = ult_data_titulo_areceber & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_areceber IsNot Nothing Then
                    ult_data_baixa_areceber = ult_data_baixa_areceber & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_areceber = ult_data_baixa_areceber & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_titulo_areceber_pdv IsNot Nothing Then
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_titulo_areceber_pdv = ult_data_titulo_areceber_pdv & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_lancamentos_diarios_entrada IsNot Nothing Then
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_lancamentos_diarios_entrada = ult_data_lancamentos_diarios_entrada & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_areceber_juro_multa IsNot Nothing Then
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_areceber_juro_multa = ult_data_baixa_areceber_juro_multa & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_areceber_desconto IsNot Nothing Then
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_areceber_desconto = ult_data_baixa_areceber_desconto & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_apagar IsNot Nothing Then
                    ult_data_baixa_apagar = ult_data_baixa_apagar & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_apagar = ult_data_baixa_apagar & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_transferencia_saida IsNot Nothing Then
                    ult_data_transferencia_saida = ult_data_transferencia_saida & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_transferencia_saida = ult_data_transferencia_saida & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_lancamentos_diarios_saida IsNot Nothing Then
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_lancamentos_diarios_saida = ult_data_lancamentos_diarios_saida & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_apagar_juro_multa IsNot Nothing Then
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_apagar_juro_multa = ult_data_baixa_apagar_juro_multa & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_apagar_desconto IsNot Nothing Then
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_apagar_desconto = ult_data_baixa_apagar_desconto & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_areceber_outros_acrescimos IsNot Nothing Then
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_areceber_outros_acrescimos = ult_data_baixa_areceber_outros_acrescimos & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_areceber_outras_deducoes IsNot Nothing Then
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_areceber_outras_deducoes = ult_data_baixa_areceber_outras_deducoes & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_apagar_outros_acrescimos IsNot Nothing Then
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_apagar_outros_acrescimos = ult_data_baixa_apagar_outros_acrescimos & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_baixa_apagar_outras_deducoes IsNot Nothing Then
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_baixa_apagar_outras_deducoes = ult_data_baixa_apagar_outras_deducoes & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_transferencia_entrada IsNot Nothing Then
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_transferencia_entrada = ult_data_transferencia_entrada & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_cheque_recebido_movimentacao_entrada IsNot Nothing Then
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_cheque_recebido_movimentacao_entrada = ult_data_cheque_recebido_movimentacao_entrada & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_cheque_emitido_movimentacao_entrada IsNot Nothing Then
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_cheque_emitido_movimentacao_entrada = ult_data_cheque_emitido_movimentacao_entrada & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_cheque_recebido_movimentacao_saida IsNot Nothing Then
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_cheque_recebido_movimentacao_saida = ult_data_cheque_recebido_movimentacao_saida & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If

                If ult_data_cheque_emitido_movimentacao_saida IsNot Nothing Then
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & " AND (CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                Else
                    ult_data_cheque_emitido_movimentacao_saida = ult_data_cheque_emitido_movimentacao_saida & "(CD_HISTORICO = " & Replace(txt_Historico.Text, ";", " OR CD_HISTORICO = ") & ")"
                End If
            End If


            ' cmb_Exibir_Cheque_Extrato_Conta_Corrente gates whole groups of sources. Index 0 or 1
            ' copies settlements, transfers and daily entries; index 1 or 2 copies received-cheque
            ' movements. Index 1 therefore shows both groups, index 0 only the regular movements
            ' and index 2 only the cheques. Any other index copies neither group.
            If cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 0 Or cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 1 Then
                '*** Gerando Baixas do Contas a Receber
                frm_Principal.st_Status.Text = "Aguarde... Gerando Baixas do Contas a Receber."
                Application.DoEvents()
                ' CRB rows: one row per receivable settlement in the fragment. The entry amount is
                ' VL_PAGAMENTO + VL_VARIACAO with no ISNULL, so a NULL in either column gives a
                ' NULL amount. Example: a payment of 100.00 with a variation of -2.00 yields
                ' VL_ENTRADA 98.00. VL_JURO and VL_DESCONTO are copied as they are, VL_MULTA
                ' defaults to 0.00, and CD_CLIENTE fills CD_ENTIDADE.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,      CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,                 VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT										   " & CStr(Codigo_Usuario) & " ,	CD_LANCAMENTO, 'CRB',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO + VL_VARIACAO, VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & "  FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & ult_data_baixa_areceber & ")")

                '*** Gerando Baixas do Contas a Receber Juros
                frm_Principal.st_Status.Text = "Aguarde... Gerando Baixas do Contas a Receber Juros."
                Application.DoEvents()
                ' CRJ rows repeat each settlement with only its interest as the entry amount. They
                ' use CD_CONTA_CTB_JURO_REC and the interest history code and description. VL_JURO
                ' and VL_DESCONTO are set to 0 on these rows, unlike the CRB row that carries the
                ' originals. Only settlements with VL_JURO above zero produce a CRJ row.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,      CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,     CD_HISTORICO,          DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,   VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO,          DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT										   " & CStr(Codigo_Usuario) & " ,	CD_LANCAMENTO, 'CRJ',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CTB_JURO_REC, CD_HISTORICO_JURO_REC, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_JURO,      0,       0,           CD_MOEDA, DS_MOEDA, DS_HISTORICO_JURO_REC, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & ult_data_baixa_areceber_juro_multa & " AND (VL_JURO > 0))")

                '*** Gerando Baixas do Contas a Receber Multas
                frm_Principal.st_Status.Text = "Aguarde... Gerando Baixas do Contas a Receber Multas."
                Application.DoEvents()
                ' CRM rows use the same interest/fine fragment but test VL_MULTA > 0 and put the
                ' fine in VL_ENTRADA. Example: a settlement with interest 3.00 and fine 2.00
                ' produces one CRB row, one CRJ row of 3.00 and one CRM row of 2.00. VL_MULTA
                ' still reads 2.00 on all three rows.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,      CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,     CD_HISTORICO,          DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,   VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO,          DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT										   " & CStr(Codigo_Usuario) & " ,	CD_LANCAMENTO, 'CRM',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CTB_MULTA_REC, CD_HISTORICO_MULTA_REC, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_MULTA,      0,       0,           CD_MOEDA, DS_MOEDA, DS_HISTORICO_MULTAS_REC, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & ult_data_baixa_areceber_juro_multa & " AND (VL_MULTA > 0))")

                '*** Gerando Baixas do Contas a Receber Descontos
                frm_Principal.st_Status.Text = "Aguarde... Gerando Baixas do Contas a Receber Descontos."
                Application.DoEvents()
                ' CRD rows put a receivable discount on the outgoing side, VL_SAIDA, booked to
                ' CD_CONTA_CTB_DESCONTO_REC. Only settlements with VL_DESCONTO above zero qualify.
                ' Example: a discount of 1.00 adds a 1.00 outflow beside the CRB entry. The amount
                ' test sits outside the fragment's parentheses, which gives the same result as
                ' inside.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,      CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,         CD_HISTORICO,               DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,    VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO,               DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT										   " & CStr(Codigo_Usuario) & " ,	CD_LANCAMENTO, 'CRD',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CTB_DESCONTO_REC, CD_HISTORICO_DESCONTOS_REC, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_DESCONTO, 0,       0,           CD_MOEDA, DS_MOEDA, DS_HISTORICO_DESCONTOS_REC, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & ult_data_baixa_areceber_desconto & ") AND (VL_DESCONTO > 0)")

                '*** Gerando Entradas Transferências.
                If Not ult_data_transferencia_entrada Is Nothing Then
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Entradas Transferências."
                    Application.DoEvents()
                    ' TRe rows for incoming transfers whose CD_OPERACAO is not 7. They go to
                    ' VL_ENTRADA and take DT_CONCILIACAO_DESTINO. CD_CARTEIRA and
                    ' CD_FORMA_PAGAMENTO are -1 with a fixed description. The sending account
                    ' fills CD_CONTA_CORRENTE_ORIGEM and appears in DS_OBSERVACAO_ORIGEM as code,
                    ' dash and description; for example, account 12 described as CONTA A gives 12
                    ' - CONTA A.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,    CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,                           CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,                   CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,     DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,       DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_ORIGEM, DS_OBSERVACAO_ORIGEM,                                                       DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT										" & CStr(Codigo_Usuario) & " ,  CD_LANCAMENTO, 'TRe',    -1,          'TRANFERENCIA ENTRE CONTAS CORRENTES', -1,                 'TRANFERENCIA ENTRE CONTAS CORRENTES', CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_TRANSFERENCIA, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_TRANSFERENCIA, DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_SAIDA,  CAST(CD_CONTA_CORRENTE_SAIDA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_SAIDA, DS_OBS, DT_CONCILIACAO_DESTINO, CD_USUARIO_CONCILIACAO_ORIGEM, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS WHERE (" & ult_data_transferencia_entrada & ") AND (CD_OPERACAO <> 7) " & sSomente_Cheques_Verdadeiros)
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Entradas Transferências - Transferências de Crédito."
                    Application.DoEvents()
                    ' Incoming-transfer rows with CD_OPERACAO = 7 are also tagged TRe but land in
                    ' VL_SAIDA and take DT_CONCILIACAO_ORIGEM. The two statements split the same
                    ' fragment by that code. A row whose CD_OPERACAO is NULL satisfies neither
                    ' comparison and is not copied by either statement.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,    CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,                           CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,                   CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,     DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,       DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_ORIGEM, DS_OBSERVACAO_ORIGEM,                                                          DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT										" & CStr(Codigo_Usuario) & " ,  CD_LANCAMENTO, 'TRe',    -1,          'TRANFERENCIA ENTRE CONTAS CORRENTES', -1,                 'TRANFERENCIA ENTRE CONTAS CORRENTES', CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_TRANSFERENCIA, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_TRANSFERENCIA, DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_SAIDA,  CAST(CD_CONTA_CORRENTE_SAIDA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_SAIDA,  DS_OBS, DT_CONCILIACAO_ORIGEM, CD_USUARIO_CONCILIACAO_ORIGEM, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TRANSFERENCIAS WHERE (" & ult_data_transferencia_entrada & ") AND (CD_OPERACAO = 7) " & sSomente_Cheques_Verdadeiros)
                End If

                '*** Gerando Entradas Lancamentos Diarios.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Entradas Lancamentos Diarios."
                Application.DoEvents()
                ' LDe rows copy incoming daily entries with the discount netted out. Example:
                ' VL_PAGAMENTO 100.00 and VL_DESCONTO 5.00 give VL_ENTRADA 95.00, and 5.00 is kept
                ' in VL_DESCONTO. A NULL discount counts as zero in both places. Carteira and
                ' payment form are fixed at 0 with a fixed description, and CD_CLIENTE fills
                ' CD_ENTIDADE.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,       CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,         CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,  CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,   DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_DESCONTO, VL_MULTA, ORIGEM_DATA) SELECT											" & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'LDe',     0,          'LANCAMENTO DIARIOS', 0,                 'LANCAMENTO DIARIOS', CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO - ISNULL(VL_DESCONTO, 0.00), DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ISNULL(VL_DESCONTO, 0.00), ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS WHERE (" & ult_data_lancamentos_diarios_entrada & ")")

                '*** Gerando Baixas do Contas a Receber Outros Acréscimos
                frm_Principal.st_Status.Text = "Aguarde... Gerando Baixas do Contas a Receber Outros Acréscimos."
                Application.DoEvents()
                ' CROA rows carry the receivable's other additions as an entry. They use
                ' CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR as the ledger account but keep the
                ' settlement's own CD_HISTORICO. Only settlements whose VL_OUTROS_ACRESCIMOS_CR is
                ' above zero produce a row.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,      CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,                      CD_HISTORICO, DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,             VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT										   " & CStr(Codigo_Usuario) & " ,	CD_LANCAMENTO, 'CROA',    CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR, CD_HISTORICO, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_OUTROS_ACRESCIMOS_CR,      0,       0,     CD_MOEDA, DS_MOEDA, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & ult_data_baixa_areceber_outros_acrescimos & " AND (VL_OUTROS_ACRESCIMOS_CR > 0))")

                '*** Gerando Baixas do Contas a Receber Outras Deduções
                frm_Principal.st_Status.Text = "Aguarde... Gerando Baixas do Contas a Receber Outras Deduções."
                Application.DoEvents()
                ' CROD rows carry the receivable's other deductions as an outflow, VL_SAIDA, with
                ' CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR as the ledger account. As with CRD, the
                ' positive-amount test sits outside the fragment's parentheses.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,      CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,                    CD_HISTORICO, DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,        VL_JURO, VL_DESCONTO, CD_MOEDA, DS_MOEDA, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT										   " & CStr(Codigo_Usuario) & " ,	CD_LANCAMENTO, 'CROD',    CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR, CD_HISTORICO, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_OUTRAS_DEDUCOES_CR, 0,           0, CD_MOEDA, DS_MOEDA, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_TITULOS_ARECEBER WHERE (" & ult_data_baixa_areceber_outras_deducoes & ") AND (VL_OUTRAS_DEDUCOES_CR > 0)")
            End If

            ' Received-cheque movements are copied at cheque-combo index 1 or 2. Index 2 therefore
            ' gives a cheque-only statement without the settlement block above.
            If cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 1 Or cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 2 Then
                If Not ult_data_cheque_recebido_movimentacao_entrada Is Nothing Then
                    '*** Gerando Cheques Recebidos - Entrada.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques Recebidos - Entrada."
                    Application.DoEvents()
                    ' CHQe rows take VL_CHEQUE as the entry and DT_LANCAMENTO as DT_PAGAMENTO. The
                    ' cheque's DS_OBS fills both DS_REFERENTE and DS_OBS, and NR_CHEQUE is left
                    ' out of the column list. The counterpart account is CD_CONTA_CORRENTE_SAIDA,
                    ' shown as code, dash and description in DS_OBSERVACAO_ORIGEM.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,       CD_LANCAMENTO,  DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,      CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_PAGAMENTO,  DS_REFERENTE, NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_ENTRADA, CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_ORIGEM, DS_OBSERVACAO_ORIGEM,                                                       DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT											" & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'CHQe',     0,          'CHEQUE RECEBIDO', 0,                 'CHEQUE RECEBIDO',   CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_LANCAMENTO, DS_OBS,       NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_CHEQUE,  CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_SAIDA,  CAST(CD_CONTA_CORRENTE_SAIDA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_SAIDA, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_ENTRADA WHERE (" & ult_data_cheque_recebido_movimentacao_entrada & ")")
                End If
            End If

            ' Issued-cheque movements depend on a separate combo. Only index 1 copies them,
            ' regardless of where the received-cheque combo stands.
            If cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.SelectedIndex = 1 Then
                If Not ult_data_cheque_emitido_movimentacao_entrada Is Nothing Then
                    '*** Gerando Cheques Emitidos - Entrada.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques Emitidos - Entrada."
                    Application.DoEvents()
                    ' CHEe rows mirror CHQe but come from the issued-cheque entry table and leave
                    ' DS_USUARIO_CONCILIACAO out of the column list.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,       CD_LANCAMENTO,  DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,      CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_PAGAMENTO,  DS_REFERENTE, NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_ENTRADA, CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_ORIGEM, DS_OBSERVACAO_ORIGEM,                                                       DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT											" & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'CHEe',     0,          'CHEQUE EMITIDO', 0,                 'CHEQUE EMITIDO',     CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_LANCAMENTO, DS_OBS,       NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_CHEQUE,  CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_SAIDA,  CAST(CD_CONTA_CORRENTE_SAIDA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_SAIDA, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_ENTRADA WHERE (" & ult_data_cheque_emitido_movimentacao_entrada & ")")
                End If
            End If

            ' The payable block is gated like the receivable block: cheque-combo index 0 or 1
            ' copies payments, outgoing transfers and outgoing daily entries.
            If cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 0 Or cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 1 Then
                '*** Gerando Saídas Contas a Pagar
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Contas a Pagar."
                Application.DoEvents()
                ' CPB rows: one row per payable payment in the fragment. The outflow is
                ' VL_PAGAMENTO + VL_VARIACAO, again with no ISNULL, and CD_FORNECEDOR fills
                ' CD_ENTIDADE. Unlike CRB, these rows do not copy VL_JURO or VL_DESCONTO into
                ' their columns.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,                  DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT									    " & CStr(Codigo_Usuario) & ",	 CD_LANCAMENTO, 'CPB',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO + VL_VARIACAO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & ult_data_baixa_apagar & ")")

                '*** Gerando Saídas Contas a Pagar Juro
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Contas a Pagar Juro"
                Application.DoEvents()
                ' CPJ rows hold paid interest as an outflow, booked to CD_CONTA_CTB_JURO_PAG with
                ' the paid-interest history. Only payments with VL_JURO above zero produce a row.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,     CD_HISTORICO,           DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,    DS_HISTORICO,           DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT									    " & CStr(Codigo_Usuario) & ",	 CD_LANCAMENTO, 'CPJ',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CTB_JURO_PAG, CD_HISTORICO_JURO_PAGO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_JURO,     DS_HISTORICO_JURO_PAGO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO,DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & ult_data_baixa_apagar_juro_multa & " AND (VL_JURO > 0))")

                '*** Gerando Saídas Contas a Pagar Multas
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Contas a Pagar Multas"
                Application.DoEvents()
                ' CPM rows take the fine from the same payable interest/fine fragment, tested with
                ' VL_MULTA > 0. Example: a payment of 200.00 with a fine of 4.00 and no variation
                ' produces a CPB row of 200.00 and a CPM row of 4.00, both on the outgoing side.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,     CD_HISTORICO,           DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,    DS_HISTORICO,           DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT									    " & CStr(Codigo_Usuario) & ",	 CD_LANCAMENTO, 'CPM',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CTB_MULTA_PAG, CD_HISTORICO_MULTA_PAG, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_MULTA,     DS_HISTORICO_MULTAS_PAG, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & ult_data_baixa_apagar_juro_multa & " AND (VL_MULTA > 0))")

                '*** Gerando Saídas Contas a Pagar Descontos
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Contas a Pagar Descontos"
                Application.DoEvents()
                ' CPD rows put a payable discount on the entry side, VL_ENTRADA, the opposite
                ' direction from CRD on the receivable side. They are booked to
                ' CD_CONTA_CTB_DESCONTO_PAG.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,         CD_HISTORICO,                DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,  DS_HISTORICO,                DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT									    " & CStr(Codigo_Usuario) & ",	 CD_LANCAMENTO, 'CPD',     CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CTB_DESCONTO_PAG, CD_HISTORICO_DESCONTOS_PAGO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_DESCONTO, DS_HISTORICO_DESCONTOS_PAGO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO,DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & ult_data_baixa_apagar_desconto & " AND (VL_DESCONTO > 0))")

                '*** Gerando Saídas Transferências.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Transferências."
                Application.DoEvents()
                ' TRs rows for outgoing transfers whose CD_OPERACAO is not 7. They go to VL_SAIDA
                ' with DT_CONCILIACAO_ORIGEM. The receiving account fills
                ' CD_CONTA_CORRENTE_ORIGEM, and CD_USUARIO_CONCILIACAO comes from
                ' CD_USUARIO_CONCILIACAO_DESTINO.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,  CD_LANCAMENTO, DS_ORIGEM,  CD_CARTEIRA, DS_CARTEIRA,                           CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,                   CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,     DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,         DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_ORIGEM,  DS_OBSERVACAO_ORIGEM,                                                           DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT					                    " & CStr(Codigo_Usuario) & ", CD_LANCAMENTO, 'TRs',     -1,          'TRANFERENCIA ENTRE CONTAS CORRENTES', -1,                 'TRANFERENCIA ENTRE CONTAS CORRENTES', CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_TRANSFERENCIA, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_TRANSFERENCIA, DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_ENTRADA, CAST(CD_CONTA_CORRENTE_ENTRADA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_ENTRADA, DS_OBS, DT_CONCILIACAO_ORIGEM, CD_USUARIO_CONCILIACAO_DESTINO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS WHERE (" & ult_data_transferencia_saida & ") AND (CD_OPERACAO <> 7) " & sSomente_Cheques_Verdadeiros)
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Transferências. - Transferências de Crédito"
                Application.DoEvents()
                ' Outgoing-transfer rows with CD_OPERACAO = 7 land in VL_ENTRADA and take
                ' DT_CONCILIACAO_DESTINO, mirroring the incoming pair. Both statements append
                ' sSomente_Cheques_Verdadeiros after the fragment. A NULL operation code again
                ' matches neither statement.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,  CD_LANCAMENTO, DS_ORIGEM,  CD_CARTEIRA, DS_CARTEIRA,                           CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,                   CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,     DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,         DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_ORIGEM,  DS_OBSERVACAO_ORIGEM,                                                         DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT					                    " & CStr(Codigo_Usuario) & ", CD_LANCAMENTO, 'TRs',     -1,          'TRANFERENCIA ENTRE CONTAS CORRENTES', -1,                 'TRANFERENCIA ENTRE CONTAS CORRENTES', CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_TRANSFERENCIA, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_TRANSFERENCIA, DS_HISTORICO, DS_ENTIDADE, CD_CONTA_CORRENTE_ENTRADA, CAST(CD_CONTA_CORRENTE_ENTRADA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_ENTRADA, DS_OBS, DT_CONCILIACAO_DESTINO, CD_USUARIO_CONCILIACAO_DESTINO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TRANSFERENCIAS WHERE (" & ult_data_transferencia_saida & ") AND (CD_OPERACAO = 7) " & sSomente_Cheques_Verdadeiros)

                '*** Gerando Saídas Lancamentos Diarios.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Lancamentos Diarios."
                Application.DoEvents()
                ' LDs rows copy outgoing daily entries at the full VL_PAGAMENTO, with no discount
                ' netting as on the incoming side. CD_FORNECEDOR fills CD_ENTIDADE, and VL_MULTA
                ' defaults to 0.00.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,         CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,  CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,     DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT								        " & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'LDs',     0,          'LANCAMENTO DIARIOS', 0,                 'LANCAMENTO DIARIOS', CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS  WHERE (" & ult_data_lancamentos_diarios_saida & ")")

                '*** Gerando Saídas Contas a Pagar Outros Acréscimos
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Contas a Pagar Outros Acréscimos"
                Application.DoEvents()
                ' CPOA rows carry a payment's other additions as an outflow, booked to
                ' CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP. Only positive amounts produce a row.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,                      CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,                DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT									    " & CStr(Codigo_Usuario) & ",	 CD_LANCAMENTO, 'CPOA',    CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_OUTROS_ACRESCIMOS_CP, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & ult_data_baixa_apagar_outros_acrescimos & " AND (VL_OUTROS_ACRESCIMOS_CP > 0))")

                '*** Gerando Saídas Contas a Pagar Outras Deduções
                frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Contas a Pagar Outras Deduções"
                Application.DoEvents()
                ' CPOD rows carry a payment's other deductions as an entry, booked to
                ' CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP. Only positive amounts produce a row.
                CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,   CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL,                    CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,            DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, VL_MULTA, ORIGEM_DATA) SELECT									    " & CStr(Codigo_Usuario) & ",	 CD_LANCAMENTO, 'CPOD',    CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_OUTRAS_DEDUCOES_CP, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO_BAIXA, DT_ATUALIZACAO_BAIXA, ISNULL(VL_MULTA, 0.00), " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR WHERE (" & ult_data_baixa_apagar_outras_deducoes & " AND (VL_OUTRAS_DEDUCOES_CP > 0))")
            End If

            ' Outgoing received-cheque movements follow the same combo rule as the incoming ones:
            ' index 1 or 2.
            If cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 1 Or cmb_Exibir_Cheque_Extrato_Conta_Corrente.SelectedIndex = 2 Then
                If Not ult_data_cheque_recebido_movimentacao_saida Is Nothing Then
                    '*** Gerando Cheques Recebidos - Saída.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques Recebidos - Saída."
                    Application.DoEvents()
                    ' CHQs rows take VL_CHEQUE as an outflow, and the counterpart is
                    ' CD_CONTA_CORRENTE_ENTRADA. The reconciling user comes from
                    ' CD_USUARIO_CONCILIACAO_CON rather than CD_USUARIO_CONCILIACAO.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,       CD_LANCAMENTO,  DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,      CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_PAGAMENTO,  DS_REFERENTE, NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_SAIDA,  CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_ORIGEM,  DS_OBSERVACAO_ORIGEM,                                                           DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT											" & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'CHQs',     0,          'CHEQUE RECEBIDO', 0,                 'CHEQUE RECEBIDO',   CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_LANCAMENTO, DS_OBS,       NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_CHEQUE, CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_ENTRADA, CAST(CD_CONTA_CORRENTE_ENTRADA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_ENTRADA, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO_CON, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO_SAIDA WHERE (" & ult_data_cheque_recebido_movimentacao_saida & ")")
                End If
            End If

            ' Outgoing issued-cheque movements are copied only at issued-cheque combo index 1,
            ' like the incoming ones.
            If cmb_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.SelectedIndex = 1 Then
                If Not ult_data_cheque_emitido_movimentacao_saida Is Nothing Then
                    '*** Gerando Cheques Emitidos - Saída.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cheques Emitidos - Saída."
                    Application.DoEvents()
                    ' CHEs rows mirror CHQs from the issued-cheque exit table, again without
                    ' DS_USUARIO_CONCILIACAO.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,       CD_LANCAMENTO,  DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,     CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_PAGAMENTO,  DS_REFERENTE, NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_SAIDA,  CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_ORIGEM,  DS_OBSERVACAO_ORIGEM,                                                           DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT											" & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'CHEs',     0,          'CHEQUE EMITIDO', 0,                 'CHEQUE EMITIDO',    CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, DT_LANCAMENTO, DS_OBS,       NR_DOCUMENTO, NR_PARCELA, NR_PARCELAS, VL_CHEQUE, CD_HISTORICO, DS_HISTORICO, DS_ENTIDADE, DT_VENCIMENTO, CD_CONTA_CORRENTE_ENTRADA, CAST(CD_CONTA_CORRENTE_ENTRADA AS VARCHAR) + ' - ' + DS_CONTA_CORRENTE_ENTRADA, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO_SAIDA WHERE (" & ult_data_cheque_emitido_movimentacao_saida & ")")
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Calculando Saldos Extrato."
            Application.DoEvents()
            ' SP_SALDO_EXTRATO_CONTA_CORRENTE receives the user code after all regular inserts.
            ' The Conferência Caixa PDV rows added below are inserted after this call, so moving
            ' the call would change which rows exist when it runs.
            CnBanco.Execute("EXEC SP_SALDO_EXTRATO_CONTA_CORRENTE " & CStr(Codigo_Usuario))

            ' This runs only when the layout text is exactly Conta Corrente Layout 4. The result
            ' of Carrega_Conta_Corrente_Lancada is passed straight to
            ' Gera_Saldo_Conta_Corrente_Faltante, after the balance procedure has run.
            If cmb_Layout.Text = "Conta Corrente Layout 4" Then
                Call Gera_Saldo_Conta_Corrente_Faltante(Carrega_Conta_Corrente_Lancada())
            End If

            ' This second Conferência Caixa pass runs whatever the cheque combos say. It adds PDV
            ' daily entries and PDV receivable titles to the user's extract.
            Select Case cmb_Relatorio.Text
                Case "Conferência Caixa"
                    ' The regular daily-entry fragments are reused for the PDV tables by text
                    ' replacement, so CD_PDV_CONFERENCIA IS NULL becomes CD_PDV IS NULL. Together
                    ' with the table rename below, ...DIARIOS.DT_RECEBIMENTO BETWEEN ... AND
                    ' (CD_PDV_CONFERENCIA IS NULL) turns into ...DIARIOS_PDV.DT_RECEBIMENTO
                    ' BETWEEN ... AND (CD_PDV IS NULL).
                    ult_data_lancamentos_diarios_entrada = Replace(ult_data_lancamentos_diarios_entrada, "CD_PDV_CONFERENCIA", "CD_PDV")
                    ult_data_lancamentos_diarios_saida = Replace(ult_data_lancamentos_diarios_saida, "CD_PDV_CONFERENCIA", "CD_PDV")
                    ' The table prefix on the date column is renamed so the fragment refers to the
                    ' _PDV table named in the FROM clauses below. Replace changes every occurrence
                    ' of the name in the fragment.
                    ult_data_lancamentos_diarios_entrada = Replace(ult_data_lancamentos_diarios_entrada, "SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS", "SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV")
                    ult_data_lancamentos_diarios_saida = Replace(ult_data_lancamentos_diarios_saida, "SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS", "SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS_PDV")

                    '*** Gerando Entradas Lancamentos Diarios.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Entradas Lancamentos Diarios."
                    Application.DoEvents()
                    ' PDV incoming daily entries are tagged LDe like the regular ones. Unlike the
                    ' regular insert, they take the full VL_PAGAMENTO and fill no discount or fine
                    ' columns.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,         CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,  CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO,   DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,   DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT											   " & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'LDe',     0,          'LANCAMENTO DIARIOS', 0,                 'LANCAMENTO DIARIOS', CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_RECEBIMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_RECEBIMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & ult_data_lancamentos_diarios_entrada & ")")

                    '*** Gerando Saídas Lancamentos Diarios.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Saídas Lancamentos Diarios."
                    Application.DoEvents()
                    ' PDV outgoing daily entries are tagged LDs, with the full VL_PAGAMENTO as the
                    ' outflow.
                    CnBanco.Execute("INSERT INTO dbo.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA,         CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO,  CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_SAIDA,     DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT								               " & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'LDs',     0,          'LANCAMENTO DIARIOS', 0,                 'LANCAMENTO DIARIOS', CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  CD_CONTA_CORRENTE, CD_CONTA_CONTABIL, CD_HISTORICO, DT_PAGAMENTO, DS_REFERENTE, NR_DOCUMENTO, NR_CHEQUE, NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, DS_HISTORICO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_LANCAMENTOS_DIARIOS_PDV WHERE (" & ult_data_lancamentos_diarios_saida & ")")

                    '*** Gerando Dados do Contas a Receber.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Receber."
                    Application.DoEvents()
                    ' CR rows bring receivable titles from SRE_FINANCEIRO_TITULOS_ARECEBER_PDV,
                    ' with DT_EMISSAO as DT_PAGAMENTO and VL_PAGAMENTO as the entry. Their
                    ' fragment already carries the user condition added for Conferência Caixa.
                    ' CD_HISTORICO is not in the column list, so when it ends up NULL the history
                    ' update below copies DS_REFERENTE into DS_HISTORICO.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE(CD_USUARIO,          CD_LANCAMENTO,  DS_ORIGEM, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, DS_REFERENTE, NR_DOCUMENTO, DT_PAGAMENTO, NR_PARCELA, NR_PARCELAS, VL_ENTRADA,   DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, ORIGEM_DATA) SELECT 	                      		           " & CStr(Codigo_Usuario) & " , CD_LANCAMENTO, 'CR',       CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CONTA_CORRENTE, DS_REFERENTE, NR_DOCUMENTO, DT_EMISSAO,   NR_PARCELA, NR_PARCELAS, VL_PAGAMENTO, DS_ENTIDADE, DS_OBS, DT_CONCILIACAO, CD_USUARIO_CONCILIACAO, DS_USUARIO_CONCILIACAO, DT_CADASTRO, DT_ATUALIZACAO, " & CStr(cmb_Data_Filtrar.SelectedIndex) & " FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER_PDV WHERE (" & ult_data_titulo_areceber_pdv & ")")

            End Select


            ' Eleven of the twenty fragments are reset to String.Empty; the others keep their text
            ' until the method returns.
            ult_data_baixa_areceber = String.Empty
            ult_data_titulo_areceber_pdv = String.Empty
            ult_data_baixa_areceber_desconto = String.Empty
            ult_data_baixa_areceber_juro_multa = String.Empty
            ult_data_transferencia_entrada = String.Empty
            ult_data_lancamentos_diarios_entrada = String.Empty
            ult_data_baixa_apagar = String.Empty
            ult_data_baixa_apagar_desconto = String.Empty
            ult_data_baixa_apagar_juro_multa = String.Empty
            ult_data_transferencia_saida = String.Empty
            ult_data_lancamentos_diarios_saida = String.Empty

            ' The loading state ends before the empty check, so the early return below also leaves
            ' the indicator closed.
            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Dados."
            Application.DoEvents()
            ' If Busca_RecordCount finds no rows for this user, the method returns without calling
            ' Relatorio. The status bar is left showing the verification message.
            If Not Busca_RecordCount("TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE", "CD_USUARIO = " & CStr(Codigo_Usuario)) Then
                Exit Sub
            End If

            '*** Montando Histórico Contábil.
            frm_Principal.st_Status.Text = "Aguarde... Montando Histórico Contábil."
            Application.DoEvents()
            ' Rows with no history code take DS_REFERENTE as their description. The updates that
            ' follow touch only rows that have a code, so these two groups never overlap.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE SET DS_HISTORICO = DS_REFERENTE WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ") AND (CD_HISTORICO IS NULL)")


            ' Each following update appends one piece when the matching flag in
            ' TBL_CONTABIL_HISTORICO is 1. A code missing from that table makes the subquery
            ' return NULL, and nothing is appended. The order of the updates fixes the order of
            ' the pieces: complement, document, cheque, parcel, entity. Under SQL Server's default
            ' NULL concatenation, a NULL DS_HISTORICO stays NULL.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE SET DS_HISTORICO = DS_HISTORICO + ' ' + DS_REFERENTE                                                              WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ") AND (CD_HISTORICO IS NOT NULL) AND (DS_REFERENTE IS NOT NULL) AND ((SELECT X_COMPLEMENTO  FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_HISTORICO)) = 1)")
            ' CHAR(9) pads the document number with trailing spaces. Example: history PAGTO with
            ' complement NF and document 123, both flags on, becomes PAGTO NF 123 followed by six
            ' spaces.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE SET DS_HISTORICO = DS_HISTORICO + ' ' + CONVERT(CHAR(9), NR_DOCUMENTO)                                            WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ") AND (CD_HISTORICO IS NOT NULL) AND (NR_DOCUMENTO IS NOT NULL) AND ((SELECT X_DOCUMENTO    FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_HISTORICO)) = 1)")
            ' The cheque number is appended the same way, padded to nine characters, and only when
            ' NR_CHEQUE is set.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE SET DS_HISTORICO = DS_HISTORICO + ' ' + CONVERT(CHAR(9), NR_CHEQUE)                                               WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ") AND (CD_HISTORICO IS NOT NULL) AND (NR_CHEQUE    IS NOT NULL) AND ((SELECT X_CHEQUE       FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_HISTORICO)) = 1)")
            ' The parcel text needs NR_DOCUMENTO, NR_PARCELA and NR_PARCELAS all set. CHAR(2) pads
            ' single digits, so parcel 1 of 3 appends PARC. 1 /3 with a space after each digit.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE SET DS_HISTORICO = DS_HISTORICO + ' PARC. ' + CONVERT(CHAR(2), NR_PARCELA) + '/' + CONVERT(CHAR(2), NR_PARCELAS)  WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ") AND (CD_HISTORICO IS NOT NULL) AND (NR_DOCUMENTO IS NOT NULL) AND (NR_PARCELA IS NOT NULL) AND (NR_PARCELAS IS NOT NULL) AND ((SELECT X_PARCELA      FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_HISTORICO)) = 1)")
            ' The entity name is appended last, so it follows the parcel text when both flags are
            ' on.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE SET DS_HISTORICO = DS_HISTORICO + ' ' + DS_ENTIDADE                                                               WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ") AND (CD_HISTORICO IS NOT NULL) AND (DS_ENTIDADE IS NOT NULL)  AND ((SELECT X_ENTIDADE     FROM DBO.TBL_CONTABIL_HISTORICO WHERE (CD_HISTORICO = DBO.TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_HISTORICO)) = 1)")

            ' Relatorio runs only once the table holds rows for this user and the history text is
            ' complete.
            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors from any step, database or conversion, go to Trata_Erros with the message
            ' plus this method's name, obtained by reflection. The method then ends without
            ' calling Relatorio.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when sLista is blank, or when every semicolon-separated piece, after trimming
    ''' spaces, parses as a signed 64-bit whole number. Extrato_Conta_Corrente calls it before
    ''' turning the same raw text into OR lists inside SQL, so a False here stops that run.
    ''' </summary>
    Private Function Lista_Codigos_Valida(ByVal sLista As String) As Boolean
        ' This variable is only the output target for TryParse; the parsed value is never read.
        Dim lCodigo As Long

        ' A blank or all-space box is valid, and the caller then adds no condition for it.
        If Trim(sLista) = "" Then Return True

        ' Split keeps empty pieces, so 5; or 5;;6 contains an empty piece, and that piece fails
        ' the parse below.
        For Each sCodigo As String In Split(sLista, ";")
            ' AllowLeadingSign with the invariant culture accepts digits with an optional leading
            ' plus or minus sign and nothing else. Inputs such as 1,5, 1.5, 12a or a number beyond
            ' the Long range all fail. Trim strips only spaces at the ends, so " 7 " passes but 1
            ' 2 fails.
            If Not Long.TryParse(Trim(sCodigo), Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture, lCodigo) Then Return False
        Next

        ' This line is reached only when every piece has parsed.
        Return True
    End Function

End Class
