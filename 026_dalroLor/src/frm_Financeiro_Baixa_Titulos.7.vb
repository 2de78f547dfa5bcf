' Builds collection e-mails for the checked receivable rows and removes recorded settlements for
' checked receivable or payable rows; the other handlers pass their clicks on to other routines.
' Enviar_Email_Cobranca runs in two phases. It first queries the view once per checked row,
' combining the form's Filtro_Cobranca with that row's launch and instalment, and fills the shared
' ListaDeEmail. It then opens one frm_Email per collected entry. btn_Excluir_Click scans the
' active tab for rows that qualify, asks for confirmation, calls Deleta_Baixa_Financeiro for each
' row using the same test, and reloads that grid. Both routines report progress in frm_Principal's
' status bar and send exceptions to Trata_Erros.
Imports ADODB
Imports ADODB.Recordset
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports System.Windows.Forms

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares one collection e-mail per checked receivable row that the query still returns, and
    ''' opens each one in frm_Email for the user to review and send. The locals are declared before
    ''' the Try, so each loop pass overwrites them rather than starting fresh.
    ''' </summary>
    Private Sub Enviar_Email_Cobranca()
        Dim mensagem As New Object
        Dim mensagemEmail = ""
        Dim remetente = ""
        Dim destinatari = ""
        Dim idEmail As String = ""
        Dim dtVencimento As Date
        Dim NR_document = ""
        Dim nrParcela As String = ""
        Dim nomeCliente = ""
        Try
            ' An empty grid ends the routine before any validation message can appear.
            If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

            ' If the form still has unresolved ErrorProvider entries, the user is warned and focus
            ' moves to the offending field, so no e-mail is built from unvalidated text boxes.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim LinhasSelecionadas As Integer = 0

            Dim primeiroDelimitador As String
            Dim temFatura = False
            Dim cbRetornoRegex As String

            ' The loop below runs only when at least one X_BAIXAR cell is checked; otherwise
            ' NaoTemTitulos is called in the Else branch.
            If hasCheckedRow("X_BAIXAR") Then

                Dim builderBaixarMaisTitulos As New OleDb.OleDbCommandBuilder(Dt_Adapter)

                ' Commits any checkbox edit still in progress, so the X_BAIXAR values read in the
                ' loop include the user's last click.
                dgv_Contas_AReceber.EndEdit()

                Dim dsBaixarMaisTitulos As DataTable = Ds_Contas_AReceber.Tables(0).GetChanges

                If dgv_Contas_AReceber.RowCount <= 0 Then
                    NaoTemTitulos("")
                    Exit Sub
                End If

                Dim Tb_Email As New ADODB.Recordset

                Dim sql As String = ""

                Dim email As New Email
                ' The shared list is recreated on every call, so e-mails from an earlier run are
                ' not opened again.
                ListaDeEmail = New List(Of Email)

                For LinhasSelecionadas = 0 To dgv_Contas_AReceber.RowCount - 1

                    ' The DBNull test runs first, so a row whose checkbox was never set is skipped
                    ' instead of being compared with 1.
                    If Not IsDBNull(dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("X_BAIXAR").Value) Then

                        If dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("X_BAIXAR").Value = 1 Then

                            With Tb_Email

                                .ActiveConnection = CnBanco
                                ' A client-side cursor is used so that RecordCount below returns
                                ' the real row count after the recordset is opened.
                                .CursorLocation = CursorLocationEnum.adUseClientBatch


                                ' Computes the charges in SQL for each due row, taking the due
                                ' date plus the tolerance days and comparing it with the base
                                ' date. Interest is (monthly % / 30) × days late × VL_SALDO / 100.
                                ' The fine is the fine % × VL_SALDO / 100, applied once.
                                ' VL_SALDO_JUROS is balance + interest + fine when the row is
                                ' late, otherwise VL_SALDO. Example: 3% interest, 2% fine, due 1
                                ' Jan, 5 days tolerance, base date 16 Jan, balance 1000. That
                                ' gives 10 days, interest 10.00, fine 20.00 and a total of
                                ' 1030.00. The commas are replaced because the SQL text needs a
                                ' point as the decimal separator.
                                sql =
                           "SELECT 0 AS X_BAIXAR, " &
                           "CD_LANCAMENTO, " &
                           "DS_REFERENTE, " &
                           "CD_FILIAL, " &
                           "CD_EMPRESA, " &
                           "CD_ITEM, " &
                           "CD_CONVENIO, " &
                           "CD_CONVENIO_LANCAMENTO, " &
                           "PR_DESCONTO_CONVENIO_ENTIDADE, " &
                           "CD_MOEDA, " &
                           "DS_CARTEIRA, " &
                           "DS_CARTEIRA_PARCELA, " &
                           "X_AUTORIZADO_EXTENSO, " &
                           "DS_PORTADOR, " &
                           "DS_FANTASIA, " &
                           "VL_COTACAO, " &
                           "NR_NOSSO_NUMERO, " &
                           "NR_ATRASO, " &
                           "CASE WHEN DATEDIFF(DAY, " &
                                    "DT_VENCIMENTO + " & CLng(Val(txt_NrDias_Tolerancia.Text)) & ", " &
                                    "CONVERT(DATETIME," & "'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "'" & ", 102)) > 0 " &
                                "THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text) / 30, ",", ".") & ") * " &
                               "DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(Val(txt_NrDias_Tolerancia.Text)) & ", " &
                               "CONVERT(DATETIME," & "'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "'" & ", 102)) * " &
                               "VL_SALDO) / 100) AS DECIMAL(18,2)) " &
                               "ELSE 0 END AS VL_JUROS_MENSAL, " &
                           "CASE WHEN DATEDIFF(DAY, " &
                                    "DT_VENCIMENTO + " & CLng(Val(txt_NrDias_Tolerancia.Text)) & ", " &
                                    "CONVERT(DATETIME," & "'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "'" & ", 102)) > 0 " &
                                "THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text) / 1, ",", ".") & ") * " &
                               "1 * " &
                               "VL_SALDO) / 100) AS DECIMAL(18,2)) " &
                               "ELSE 0 END AS VL_MULTA_MENSAL, " &
                           "CASE WHEN CD_CARTEIRA_PARCELA IS NULL " &
                               "THEN DS_ABREVIACAO_CARTEIRA " &
                               "ELSE DS_ABREVIACAO_CARTEIRA_PARCELA END AS DS_ABREVIACAO_CARTEIRA, " &
                           "CD_NOTA_FATURAMENTO, " &
                           "CD_CONTA_CORRENTE, " &
                           "CD_CARTEIRA, " &
                           "CD_FORMA_PAGAMENTO, " &
                           "DS_FORMA_PAGAMENTO, " &
                           "CD_PORTADOR, " &
                           "DT_PAGAMENTO, " &
                           "DT_EMISSAO, " &
                           "NR_DOCUMENTO, " &
                           "DS_ESPECIE, " &
                           "NR_PARCELAS, " &
                           "NR_PARCELA, " &
                           "DT_VENCIMENTO, " &
                           "VL_PARCELA, " &
                           "CD_CLIENTE, " &
                           "DS_CLIENTE, " &
                           "(ISNULL(VL_RECEBIDO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0)) AS VL_RECEBIDO, " &
                           "VL_DESCONTO, " &
                           "VL_JURO, " &
                           "CASE WHEN DATEDIFF(DAY, " &
                                "DT_VENCIMENTO + " & CLng(Val(txt_NrDias_Tolerancia.Text)) & ", " &
                                "CONVERT(DATETIME," & "'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "'" & ", 102)) > 0 " &
                                "OR " &
                                    "DATEDIFF(DAY, " &
                                        "DT_VENCIMENTO + " & CLng(Val(txt_NrDias_Tolerancia.Text)) & ", " &
                                        "CONVERT(DATETIME," & "'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "'" & ", 102)) > 0  " &
                                "THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text) / 30, ",", ".") & ") * " &
                               "DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(Val(txt_NrDias_Tolerancia.Text)) & ", " &
                               "CONVERT(DATETIME," & "'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "'" & ", 102))) * " &
                               "VL_SALDO) / 100) + " &
                               "(((" & Replace(CDbl(txt_PrMulta_Mensal.Text) / 1, ",", ".") & ") * " &
                               "1 * " &
                                "VL_SALDO) / 100) + " &
                                "VL_SALDO) " &
                               "AS DECIMAL(18,2)) ELSE VL_SALDO END AS VL_SALDO_JUROS, " &
                           "VL_SALDO, " &
                           "X_MOVIMENTA_LIMITE_CREDITO, " &
                           "CASE WHEN X_DESCONTADO = 1 THEN 'D' " &
                           "WHEN X_ENDOSSO = 1 THEN 'E' " &
                           "WHEN X_SEM_LUCRO = 1 THEN 'LP' " &
                           "WHEN X_CARTORIO = 1 THEN 'CT'  " &
                           "WHEN X_EM_EXECUCAO = 1 THEN 'EXEC' " &
                           "WHEN X_PROTESTADO = 1 THEN 'PT' " &
                           "WHEN X_SPC = 1 THEN 'SP' " &
                           "WHEN X_SERASA = 1 THEN 'SR' " &
                           "WHEN X_SUSTADO = 1 THEN 'SD' " &
                           "WHEN X_BAIXADO = 1 THEN 'BX' " &
                           "WHEN X_CANCELADO = 1 THEN 'CD' " &
                           "WHEN X_CHEQUE_DEVOLVIDO = 1 THEN 'CC' " &
                           "WHEN X_PROCEDIMENTO_COBRANCA = 1 THEN 'PCE' " &
                           "WHEN X_PRIMEIRA_CARTA = 1 THEN 'PC' " &
                           "WHEN X_SEGUNDA_CARTA = 1 THEN 'SC' " &
                       "END AS DS_SITUACAO, " &
                       "CASE WHEN X_GEROU_REMESSA = 1 THEN 'S' ELSE 'N' END AS X_GEROU_REMESSA, " &
                       "X_CHEQUE, " &
                       "NR_NUMERO_NFSE, " &
                       "DS_OBS, " &
                       "CD_ID_BAIXA, " &
                       "CD_NOTA_EMITIDA, " &
                       "DS_EMAIL_COBRANCA " &
                       "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS " &
                       "WHERE ( " & Filtro_Cobranca & " AND CD_LANCAMENTO = " & dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("_CD_LANCAMENTO").Value &
                       " AND NR_PARCELA = " & dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("NR_PARCELA").Value & ")"


                                ' Opens Tb_Email with the statement built above, passing this
                                ' method's name and the form name to Abrir_RecordSet.
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Email, sql)

                                ' The Finally block closes the recordset after every row, so the
                                ' same Tb_Email object can be opened again on the next loop pass.
                                Try


                                ' A checked row that Filtro_Cobranca excludes returns no record
                                ' and produces no e-mail.
                                If .RecordCount > 0 Then

                                    frm_Principal.st_Status.Text = "Aguarde... Gerando E-mail de Cobrança para o Lançamento " & .Fields("CD_LANCAMENTO").Value & "."

                                    ' Lets the status bar repaint while the loop keeps the UI
                                    ' thread busy.
                                    Application.DoEvents()

                                    NR_document = .Fields("NR_DOCUMENTO").Value
                                    nrParcela = .Fields("NR_PARCELA").Value
                                    dtVencimento = .Fields("DT_VENCIMENTO").Value
                                    nomeCliente = .Fields("DS_FANTASIA").Value

                                    ' A fresh Email is created for each row, so Mensagem starts
                                    ' empty and the greeting test below can apply.
                                    email = New Email
                                    idEmail = .Fields("CD_LANCAMENTO").Value
                                    ' A null collection address leaves the recipient empty; the
                                    ' user can still type one into frm_Email before sending.
                                    If IsDBNull(.Fields("DS_EMAIL_COBRANCA").Value) Then
                                        destinatari = ""
                                    Else
                                        destinatari = .Fields("DS_EMAIL_COBRANCA").Value
                                    End If

                                    email.Id_Email = idEmail
                                    email.Remetente = remetente
                                    email.Destinatario = destinatari

                                    email.Assunto = "Documento Nº: " & NR_document

                                    ' The greeting depends on the current hour: before 12 gives
                                    ' "bom dia", 12 to 17 gives "boa tarde", and 18 or later gives
                                    ' "boa noite". Each branch also requires Mensagem to be empty.
                                    If DateTime.Now.Hour < 12 And String.IsNullOrEmpty(email.Mensagem) Then
                                        email.Mensagem = "Prezado(a) Senhor(a), bom dia! "

                                    ElseIf DateTime.Now.Hour >= 12 And DateTime.Now.Hour < 18 And String.IsNullOrEmpty(email.Mensagem) Then
                                        email.Mensagem = "Prezado(a) Senhor(a), boa tarde! " & vbNewLine
                                    ElseIf DateTime.Now.Hour >= 18 And String.IsNullOrEmpty(email.Mensagem) Then
                                        email.Mensagem = "Prezado(a) Senhor(a), boa noite! "
                                    End If

                                    ' An empty observation becomes ""; any other value gets a
                                    ' trailing period before the regex is applied to it.
                                    Dim observacao As String = If(IsDBNull(.Fields("DS_OBS").Value), "", .Fields("DS_OBS").Value & ".")
                                    Dim opcoes As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
                                    ' On each line, this pattern keeps only the text from
                                    ' "Faturas" through the last semicolon. For example, "Ref.
                                    ' pedido Faturas 10, 11; pago." becomes "Faturas 10, 11;".
                                    ' Lines without a match are left unchanged in the result.
                                    Dim regexExpression As String = "^(.*)(Faturas.*;)(.*)$"
                                    Dim regexRetorno As String = "$2"
                                    Dim regexFaturas As Regex = New Regex(regexExpression, opcoes)
                                    Dim stringFaturas As String = ""
                                    ' The invoice text is added only when the observation mentions
                                    ' "Faturas;" otherwise stringFaturas stays empty and the body
                                    ' goes straight to the closing notes.
                                    If New Regex("(Faturas.*;)", RegexOptions.IgnoreCase Or RegexOptions.Multiline).IsMatch(observacao) Then

                                        stringFaturas = regexFaturas.Replace(observacao, regexRetorno) & vbNewLine & vbNewLine

                                    End If
                                    ' The body adds the reminder paragraph, the document number, a
                                    ' tab-indented line with the instalment and due date, the
                                    ' invoice text if any, and the closing notes.
                                    email.Mensagem = email.Mensagem &
                                "Permitimo-nos lembrar ao prezado(a) cliente o vencimento do débito em referência, conforme relacionadas abaixo, de sua responsabilidade. " & vbNewLine &
                                    "Com os antecipados agradecimentos pela atenção que a presente merecer, firmamo-nos. " & vbNewLine & vbNewLine &
                                      "Documento Nº: " & NR_document & "." & vbNewLine & Chr(9) & "Parcela: " & nrParcela & " - Data de Vencimento: " & dtVencimento & "." & vbNewLine & stringFaturas &
                                    "Obs: Se no recebimento deste aviso seus débitos já estiverem quitados, favor desconsiderar." &
                                    "Desde já agradecemos sua compreensão." & vbNewLine & vbNewLine & "Atenciosamente," & vbNewLine & "Departamento Cobrança"

                                    ' One entry is added for each row the query returned, in grid
                                    ' order.
                                    ListaDeEmail.Add(New Email(email))
                                End If

                                Finally
                                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                                End Try
                            End With

                        End If
                    End If
                Next

                ' Second phase: each form is opened only after every query has finished and its
                ' recordset has been closed.
                For Each emailFor As Email In ListaDeEmail

                    With emailFor
                        Dim frm As New frm_Email

                        ' frm_Chamou is a shared value, set again before each form is shown, and
                        ' holds this form's name plus "_Boletos".
                        frm_Chamou = Name + "_Boletos"

                        frm.txt_Rementente.Text = .Remetente
                        frm.txt_Destinatario.Text = .Destinatario
                        frm.txt_Assunto.Text = .Assunto
                        frm.txt_AssuntoBoleto = .Assunto
                        frm.txt_Mensagem.Text = .Mensagem

                        frm.txt_Destinatario.Focus()

                        frm_Principal.st_Status.Text = "Aguarde... Abrindo Formulário de Envio de E-mail."

                        Application.DoEvents()

                        ' Hands the filled-in form to Centra_Pesquisa_Sem_Maximizar to be
                        ' displayed.
                        Centra_Pesquisa_Sem_Maximizar(frm)

                    End With

                Next

            Else

                ' Reached when no row is checked, so the user gets the NaoTemTitulos message
                ' instead of an empty list.
                NaoTemTitulos("")

                Exit Sub


            End If

            ' The status text is reset only when the whole routine finishes without an exception.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Failures are reported here with the method name, including a CDate or CDbl failure
            ' on the base-date, interest or fine text boxes while the SQL is being built.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the settlements of the checked rows on the active tab. A pre-scan first decides
    ''' whether to continue, then the user is asked to confirm, and finally a deletion pass uses the
    ''' same row test as the pre-scan.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            Dim existeLinhasComCheque = False
            Dim existeLinhasCP = False

            ' The branch is chosen by the tab caption, so these strings must match the tab texts
            ' exactly.
            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"

                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

                    For LinhasSelecionadas = 0 To dgv_Contas_AReceber.RowCount - 1

                        If Not IsDBNull(dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("X_BAIXAR").Value) Then

                            ' A receivable row qualifies when it is checked, _X_CHEQUE is 0 and
                            ' VL_RECEBIDO is above 0. For example, a checked non-cheque row with
                            ' 150.00 received qualifies, while one with 0 received does not.
                            If dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("_X_CHEQUE").Value = 0 AndAlso CDbl(dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("VL_RECEBIDO").Value) > 0 Then

                                existeLinhasComCheque = True
                                Exit For

                            End If

                        End If
                    Next
                    ' If any row qualifies, the cheque warning is shown before confirmation; if
                    ' none does, the routine exits without any message.
                    If existeLinhasComCheque Then
                        MsgBox("ATENÇÃO! OS CHEQUES VINCULADOS NÃO SERÃO EXCLUÍDOS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else
                        Exit Sub
                    End If

                Case "Contas a Pagar"

                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub

                    For LinhasSelecionadas = 0 To dgv_Contas_APagar.RowCount - 1

                        If Not IsDBNull(dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("X_BAIXAR_CP").Value) Then

                            ' A payable row qualifies when X_BAIXAR_CP is 1 and VL_PAGAMENTO_CP is
                            ' above 0; no cheque test applies on this tab.
                            If dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("X_BAIXAR_CP").Value = 1 AndAlso CDbl(dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("VL_PAGAMENTO_CP").Value) > 0 Then

                                existeLinhasCP = True
                                Exit For

                            End If

                        End If
                    Next

                    ' With no qualifying payable row, the routine exits without a message or
                    ' confirmation.
                    If Not existeLinhasCP Then
                        Exit Sub
                    End If

            End Select

            ' Answering No leaves every settlement untouched; only Yes reaches the deletion loops.
            If MsgBox("ATENÇÃO!" & vbNewLine & vbNewLine &
                      "DESEJA EXCLUIR AS BAIXAS DOS LANÇAMENTOS SELECIONADOS?" & vbNewLine &
                      "ESTE PROCESSO NÃO PODERÁ SER DESFEITO!",
                      vbYesNo + vbQuestion, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If


            Select Case tab_Titulos.SelectedTab.Text
                Case "Contas a Receber"

                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

                    Loading_Inicia(False)

                    ' Commits any pending checkbox edit, so the deletion pass sees the same
                    ' selection the user confirmed.
                    dgv_Contas_AReceber.EndEdit()

                    Dim dsBaixarMaisTitulos As DataTable = Ds_Contas_AReceber.Tables(0).GetChanges

                    For LinhasSelecionadas = 0 To dgv_Contas_AReceber.RowCount - 1

                        If Not IsDBNull(dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("X_BAIXAR").Value) Then

                            ' Applies the same test as the pre-scan, so only rows that counted as
                            ' eligible there are deleted.
                            If dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("X_BAIXAR").Value = 1 And dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("_X_CHEQUE").Value = 0 AndAlso CDbl(dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("VL_RECEBIDO").Value) > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Baixa do Título: " & dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("_CD_LANCAMENTO").Value &
                                " Parcela: " & dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("NR_PARCELA").Value & "."

                                Application.DoEvents()

                                ' Each settlement is identified by the "CR" ledger, the launch
                                ' code, the instalment number and the settlement id from the
                                ' hidden grid columns.
                                Deleta_Baixa_Financeiro("CR",
                                                        dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("_CD_LANCAMENTO").Value,
                                                        dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("NR_PARCELA").Value,
                                                        dgv_Contas_AReceber.Rows(LinhasSelecionadas).Cells("_CD_ID_BAIXA").Value)

                            End If

                        End If
                    Next

                    Loading_Fim(False)

                    MsgBox("AS BAIXAS SELECIONADAS DO CONTAS À RECEBER FORAM EXCLUÍDAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                    ' Reloads the receivable grid, so the deleted settlements and stale checkmarks
                    ' are no longer shown.
                    Contas_AReceber()

                Case "Contas a Pagar"

                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub

                    Loading_Inicia(False)

                    dgv_Contas_APagar.EndEdit()

                    Dim dsBaixarMaisTitulos As DataTable = Ds_Contas_APagar.Tables(0).GetChanges

                    For LinhasSelecionadas = 0 To dgv_Contas_APagar.RowCount - 1

                        If Not IsDBNull(dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("X_BAIXAR_CP").Value) Then

                            If dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("X_BAIXAR_CP").Value = 1 AndAlso CDbl(dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("VL_PAGAMENTO_CP").Value) > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Baixa do Título: " & dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("_CD_LANCAMENTO_CP").Value &
                                " Parcela: " & dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("NR_PARCELA_CP").Value & "."

                                Application.DoEvents()

                                ' Same call as for receivables, but with "CP" and the payable
                                ' grid's _CP columns.
                                Deleta_Baixa_Financeiro("CP",
                                                        dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("_CD_LANCAMENTO_CP").Value,
                                                        dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("NR_PARCELA_CP").Value,
                                                        dgv_Contas_APagar.Rows(LinhasSelecionadas).Cells("_CD_ID_BAIXA_CP").Value)
                            End If

                        End If
                    Next

                    Loading_Fim(False)

                    MsgBox("AS BAIXAS SELECIONADAS DO CONTAS À PAGAR FORAM EXCLUÍDAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                    ' Reloads the payable grid after all deletions have been made.
                    Contas_APagar()

            End Select

            ' The status is reset only after a branch finishes without an exception.
            frm_Principal.st_Status.Text = "Pronto."

            Application.DoEvents()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Serasa_Pefin_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Serasa_Pefin.Click
        ' Stores Name & "_Excluir_Pefin" in the shared frm_Nome before calling
        ' Baixar_Multiplos_Titulos with True, so that routine sees this value in frm_Nome while it
        ' runs.
        frm_Nome = Name & "_Excluir_Pefin"

        Baixar_Multiplos_Titulos(True)

    End Sub

    Private Sub btn_Gerar_Cheques_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Cheques.Click
        ' Passes the click straight to Gerar_Cheque.
        Gerar_Cheque()
    End Sub

    Private Sub btn_Gerar_Cheques_Unico_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Cheques_Unico.Click
        ' Passes the click straight to Gerar_Cheque_Unico.
        Gerar_Cheque_Unico()
    End Sub

End Class
