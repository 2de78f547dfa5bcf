' Saves a current-account transfer from the form's fields. It validates the inputs, checks the
' posting period and the user's cash history, and writes the transfer row through the form's ADO
' recordset. It then rebuilds the side records that depend on the operation code. Gravar runs from
' top to bottom, and a failed check shows a message and leaves before the transfer row is written.
' Once the row is stored, its code is read back into lbl_Cod and txt_Codigo, and every later
' delete and insert keys on that code. The number in txt_Operacao decides which advance,
' credit-transfer or prepayment rows are regenerated, and optional accounting, web-service and
' cost steps follow.
Imports System.ComponentModel
Imports Mivorio.ViaCep
Imports Mivorio.DocumentosEletronicos
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Entities.Financeiro
Imports jalneMex
Imports Mivorio.Empresarial.Design.Bibliotecas

Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole save. There are two kinds of checks: field checks only attach a message to a
    ''' control and are all reported together later by Verifica_ErrorProvider, while business checks
    ''' (period, cash, balance, same account, advance flags) show their message and exit at once.
    ''' Any exception thrown along the way, for example from CDbl on empty or non-numeric text, goes
    ''' to the Catch block at the end.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        'Alterado em 14/04/2010
        Try
            ' With the save button disabled the call does nothing, so Gravar can be reached from
            ' any path without the caller checking the button state first.
            If btn_Salvar.Enabled = False Then Exit Sub

            Formata_Campos()

            ' SendKeys queues a Tab keystroke, and the DoEvents below lets it be processed, so
            ' focus leaves the field being edited before the field texts are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The access key control gets an empty message before the checks run again; only the
            ' operation 9 test further down gives it a real message.
            Provider_Erro(frm_Principal.ErrorProvider, txtChaveAcesso, "", ErrorIconAlignment.MiddleLeft)

            ' Operation 7, the credit transfer per the block near the end, takes its entities from
            ' the two accounts. So the entity box gets an empty message and the fixed value 1, and
            ' the numeric check below passes. Text compared with an integer is converted to a
            ' number, so "7" and "07" both match here and in the later operation tests.
            If txt_Operacao.Text = 7 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                txt_Entidade.Text = 1
            End If

            ' None of these lines exits. Each one only attaches its message to the control, and
            ' all the flags are gathered by Verifica_ErrorProvider after the period, cash, balance
            ' and same-account checks. For example, a blank filial and a blank histórico both end
            ' up in one combined warning.
            If Not IsNumeric(txt_Entidade.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Conta_Corrente_Entrada.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Conta_Corrente_Saida.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Historico.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtLancamento.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Transferência é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' An amount of 0 or below is flagged. Empty or non-numeric text makes CDbl throw,
            ' which goes straight to the Catch block instead of flagging the field.
            If CDbl(txt_VlTransferencia.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlTransferencia, "O Valor da Transferência deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' Operation 9, prepayment, needs an access key of exactly 44 characters. Only the
            ' length is tested here; the save below stores the key only when its text is numeric.
            If txt_Operacao.Text = 9 AndAlso txtChaveAcesso.Text.Length <> 44 Then Provider_Erro(frm_Principal.ErrorProvider, txtChaveAcesso, "Para operações de Pagamentos antecipados deve ser informada uma chave de acesso válida.", ErrorIconAlignment.MiddleLeft)

            ' The day-window check runs only when the date parses, since an invalid date is
            ' already flagged above. A False result ends the save with no further message from
            ' this method.
            If IsDate(txt_DtLancamento.Text) Then
                If Verifica_Dias_Alterar_Dados(Me, txt_DtLancamento.Text) = False Then Exit Sub
            End If

            ' A True result for this company, branch and date ends the save. This check and the
            ' one above exit without going through Verifica_ErrorProvider, so they act even while
            ' field errors are still pending.
            If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then Exit Sub

            Dim historico As HistoricoCaixa

            ' Looks up the logged-in user's cash history with 0 as the second argument. Nothing
            ' means none was found, and the block below treats that as a cash that still has to be
            ' opened.
            historico = _financeiroRepositorio.ObterHistoricoCaixa(New Usuario() With {.Codigo = Variaveis.Codigo_Usuario}, 0)

            Dim E_CancelEventArgs As CancelEventArgs

            ' The cash-opening prompt applies only to users whose record holds a current account
            ' code above 0. Answering Yes registers a history through CadastrarHistoricoCaixa and
            ' the save goes on; answering No ends the save.
            If _repositorioUsuario.ObterUsuario(Integer.Parse(Variaveis.Codigo_Usuario)).CodigoContaCorrente > 0 Then
                If historico Is Nothing Then
                    If MsgBox(RetornarTextoAberturaCaixa(), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        CadastrarHistoricoCaixa()
                    Else
                        If historico Is Nothing Then
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Operation 7 moves balance out of the exit account, so that account needs a non-zero
            ' balance and at least the amount being moved. For example, a balance of 300 with an
            ' amount of 500 fails the second test, while 500 with 500 passes because only a
            ' balance strictly below the amount is rejected.
            If txt_Operacao.Text = 7 Then
                If lbl_VlSaldo_Conta_Corrente_Saida.Text = 0 Then
                    MsgBox("CONTA CORRENTE DE SAÍDA NÃO POSSUI SALDO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Conta_Corrente_Saida.Focus()
                    Exit Sub
                End If

                If CDbl(lbl_VlSaldo_Conta_Corrente_Saida.Text) < CDbl(txt_VlTransferencia.Text) Then
                    MsgBox("VALOR DO LANÇAMENTO NÃO PODE SER MAIOR QUE O SALDO DA CONTA CORRENTE DE SAÍDA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Conta_Corrente_Saida.Focus()
                    Exit Sub
                End If
            End If

            ' Using the same account for exit and entry is rejected for every operation. The two
            ' codes are compared as text.
            If txt_Conta_Corrente_Saida.Text = txt_Conta_Corrente_Entrada.Text Then
                MsgBox("Erro! A Conta de Saída não pode ser igual a de Entrada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_Conta_Corrente_Saida.Focus()

                Exit Sub
            End If

            ' All field errors flagged above surface here as one message. Seta_Foco_Erro then
            ' moves focus to a flagged control and the save stops.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            Dim X_Conta_Adiatamento_Fornecedor, X_Conta_Adiatamento_Cliente As String

            ' For every operation except 7, flags on the accounts decide which operation is
            ' allowed. An entry account flagged as a supplier advance requires operation 2, and an
            ' exit account flagged as a client advance requires operation 3. For example, a
            ' flagged entry account with operation 4 shows the message, focuses the operation box
            ' and exits. The supplier rule is tested first, so when both flags are set only that
            ' rule is reported.
            If txt_Operacao.Text <> 7 Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se a Conta Corrente informada de entrada é adiantamento a fornecedor."
                Application.DoEvents()

                ' Busca_Campo_Tabela receives the calling method and form names along with the
                ' column, table and filter. Both results then go through CBool, so they must be
                ' convertible text such as a boolean word or a number; anything else throws into
                ' the Catch block.
                X_Conta_Adiatamento_Fornecedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTA_ADIANTAMENTO", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text, "", "")
                X_Conta_Adiatamento_Cliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTA_ADIANTAMENTO_CLIENTE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text, "", "")

                If CBool(X_Conta_Adiatamento_Fornecedor) AndAlso txt_Operacao.Text <> 2 Then
                    MsgBox("Atenção! Foi informada uma conta corrente de entrada configurada como adiantamento a fornecedor, " & vbCr & "Informe o Código de Operação Correto. 2.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    txt_Operacao.Focus()

                    Exit Sub
                ElseIf CBool(X_Conta_Adiatamento_Cliente) AndAlso txt_Operacao.Text <> 3 Then
                    MsgBox("Atenção! Foi informada uma conta corrente de saída configurada como adiantamento a cliente, " & vbCr & "Informe o Código de Operação Correto. 3.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    txt_Operacao.Focus()

                    Exit Sub
                End If
            End If

            ' When a loaded transfer is saved again, the advance rows linked to it are removed if
            ' the stored operation, not the one now typed, is one that creates them. For example,
            ' changing a stored operation 4 to operation 1 leaves no stale advance behind. If the
            ' new operation also creates advances, its own block below deletes and inserts again.
            If TbTransferencias.State = 1 Then
                If TbTransferencias.RecordCount > 0 Then
                    If IsNumeric(TbTransferencias.Fields("CD_OPERACAO").Value) Then
                        Select Case TbTransferencias.Fields("CD_OPERACAO").Value
                            Case 2, 3, 4, 5, 6, 8
                                frm_Principal.st_Status.Text = "Aguarde ... Excluindo Adiantamentos."
                                Application.DoEvents()

                                If IsNumeric(txt_Codigo.Text) Then ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                        End Select
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim X_SQL, X_Referente As String

            X_SQL = ""

            X_Referente = txt_Referente.Text

            ' Single quotes are doubled so the reference text can go inside the SQL string
            ' literals of the advance inserts. The recordset field below takes the raw text
            ' because that assignment goes through ADO fields, not SQL text.
            X_Referente = X_Referente.Replace("'", "''")

            With TbTransferencias

                ' A closed recordset is opened on a query filtered to transfer code 0, with cursor
                ' type 2 and lock type 2 (dynamic cursor, pessimistic locking), which gives an
                ' updatable set for AddNew. If the recordset is open but no code is loaded, it is
                ' closed and reopened the same way, so a new row always starts from this fresh set
                ' whatever the recordset held before.
                If .State = 0 Then
                    X_SQL = "SELECT DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS.*  " & _
                            "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & _
                            "WHERE (CD_TRANSFERENCIA = 0)"

                    .Open(X_SQL, , 2, 2)

                    X_SQL = ""
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()

                    X_SQL = "SELECT DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS.*  " & _
                            "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " & _
                            "WHERE (CD_TRANSFERENCIA = 0)"

                    .Open(X_SQL, , 2, 2)

                    X_SQL = ""
                End If

                ' Only a new transfer, one without a numeric code in lbl_Cod, gets AddNew and the
                ' creator fields. For an existing transfer the recordset's current row is edited
                ' in place, so that row must still be the loaded transfer.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                ' The fields from here on are written for both new and edited transfers.
                ' CD_USUARIOAT and DT_ATUALIZACAO record the user and time of the latest save.
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = txt_Conta_Corrente_Saida.Text
                .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = txt_Conta_Corrente_Entrada.Text
                .Fields("CD_HISTORICO").Value = txt_Historico.Text
                .Fields("CD_OPERACAO").Value = txt_Operacao.Text
                .Fields("DT_TRANSFERENCIA").Value = txt_DtLancamento.Text
                .Fields("DS_REFERENTE").Value = txt_Referente.Text
                ' Optional numeric inputs store DBNull when their text is empty or not numeric.
                ' The same pattern repeats for cheque, currency, cash, accounting table and access
                ' key.
                If IsNumeric(txt_Documento.Text) Then
                    .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                Else
                    .Fields("NR_DOCUMENTO").Value = DBNull.Value
                End If
                If IsNumeric(txt_NrCheque.Text) Then
                    .Fields("NR_CHEQUE").Value = txt_NrCheque.Text
                Else
                    .Fields("NR_CHEQUE").Value = DBNull.Value
                End If
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("VL_TRANSFERENCIA").Value = CDbl(txt_VlTransferencia.Text)
                ' VL_MOEDA goes through CDbl without a check, so txtValorMoeda must hold a number
                ' even when no currency code is given; otherwise the exception goes to the Catch
                ' block.
                .Fields("VL_MOEDA").Value = CDbl(txtValorMoeda.Text)
                If IsNumeric(txtMoeda.Text) Then
                    .Fields("CD_MOEDA").Value = txtMoeda.Text
                Else
                    .Fields("CD_MOEDA").Value = DBNull.Value
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If IsNumeric(txtCaixa.Text) Then
                    .Fields("CD_CAIXA").Value = CDbl(txtCaixa.Text)
                Else
                    .Fields("CD_CAIXA").Value = DBNull.Value
                End If
                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If
                If IsNumeric(txtChaveAcesso.Text) Then
                    TbTransferencias.Fields("NR_CHAVE_NFE").Value = txtChaveAcesso.Text
                Else
                    TbTransferencias.Fields("NR_CHAVE_NFE").Value = DBNull.Value
                End If

                ' CodigoNota is a form-level string, and an empty value stores NULL in CD_NOTA.
                If CodigoNota <> "" Then
                    TbTransferencias.Fields("CD_NOTA").Value = CodigoNota
                Else
                    TbTransferencias.Fields("CD_NOTA").Value = DBNull.Value
                End If

                ' Update commits the new or edited row. From this point the transfer exists in the
                ' table even if a later step fails.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's code is read back with Busca_Identity right after Update and copied into
            ' both code boxes. Every delete and insert below uses txt_Codigo.Text as
            ' CD_LCTO_TRANSFERENCIA, so this has to happen before them.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS")
                txt_Codigo.Text = lbl_Cod.Text
            End If

            ' Only when no cash code is on the form does AtualizarCodigoHistoricoCaixa receive the
            ' saved transfer's code.
            If txtCaixa.Text = "" Then
                AtualizarCodigoHistoricoCaixa(CInt(lbl_Cod.Text))
            End If

            ' The code is kept in a Long before Localizar reloads the form from
            ' Variaveis.Codigo_Pesquisado. It is then written back to txt_Codigo, so the deletes
            ' and inserts below key on this transfer whatever the reload left in the box.
            Dim X_Cd_Transferencia As Long = CLng(lbl_Cod.Text)

            Variaveis.Codigo_Pesquisado = X_Cd_Transferencia

            Localizar()

            txt_Codigo.Text = CStr(X_Cd_Transferencia)

            If txt_Conta_Corrente_Entrada.Text <> contaCorrenteEntrada Then
                retornarValorConsulta(Of String)(String.Format("SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {0}", txt_Conta_Corrente_Entrada.Text), Nothing, False)
            End If

            If txt_Conta_Corrente_Saida.Text <> contaCorrenteSaida Then
                retornarValorConsulta(Of String)(String.Format("SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {0}", txt_Conta_Corrente_Saida.Text), Nothing, False)
            End If

            ' retornarValorConsulta returns the default 0 when no row matches. So
            ' efetuarContabilizacao runs unless an accounting entry with the transfer's code
            ' exists with X_CONTABILIZACAO_MANUAL = 1 and CD_ORIGEM = 4. For example, saving
            ' transfer 15 skips it when a manual row 15 of origin 4 exists, but not when row 15
            ' has origin 3.
            If retornarValorConsulta(Of Long)(String.Format("SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {0} AND X_CONTABILIZACAO_MANUAL = 1 AND CD_ORIGEM = 4", X_Cd_Transferencia), 0, False) <= 0 Then
                efetuarContabilizacao()
            End If

            'efetuando adiantamento ao fornecedor
            If txt_Operacao.Text = 2 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor Informado."
                Application.DoEvents()

                ' Each advance block first deletes the rows linked to this transfer and then
                ' inserts one. Saving the same transfer again therefore replaces its advance
                ' instead of adding a second one. Operation 2 keeps the form's order of the
                ' accounts, puts the amount in VL_SAIDA and sets X_ADTO_FORNECEDOR to 1.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ' The amount is passed through CDbl and back to a string in the current culture,
                ' and then commas become dots so SQL reads a decimal point. For example, 1234,56
                ' under a comma-decimal culture becomes "1234.56". The date is written as
                ' yyyy/MM/dd and read by CONVERT style 102.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" & _
                                          "CD_ENTIDADE, " & _
                                          "               CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                                          CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                 CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_SAIDA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "             DS_REFERENTE, X_ADTO_FORNECEDOR)" & _
                                          "VALUES                                (" & _
                                          txt_Entidade.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'" & X_Referente & "', 1)")
            End If

            'efetuando adiantamento ao funcionário
            If CDbl(txt_Operacao.Text) = 4 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao funcinário."
                Application.DoEvents()

                ' Operation 4 builds the same row as operation 2 (form order of accounts,
                ' VL_SAIDA), but flags X_ADTO_FUNCIONARIO instead of the supplier column.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" & _
                                          "CD_ENTIDADE, " & _
                                          "               CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                                          CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                 CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_SAIDA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "             DS_REFERENTE, X_ADTO_FUNCIONARIO)" & _
                                          "VALUES                                (" & _
                                          txt_Entidade.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'" & X_Referente & "', 1)")
            End If

            'efetuando devolução de adiantamento ao funcionário
            If txt_Operacao.Text = 8 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Devolução Adiantamento ao funcionário."
                Application.DoEvents()

                ' Operation 8 reverses operation 4. The amount goes to VL_ENTRADA, and the form's
                ' exit account is stored as CD_CONTA_CORRENTE_ENTRADA while the entry account is
                ' stored as CD_CONTA_CORRENTE_SAIDA. For example, exit 10 and entry 20 on the form
                ' give a row with entrada 10 and saída 20.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" & _
                                          "CD_ENTIDADE, " & _
                                          "               CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                                          CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                 CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_ENTRADA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "            DS_REFERENTE, X_ADTO_FUNCIONARIO)" & _
                                          "VALUES                                (" & _
                                          txt_Entidade.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'" & X_Referente & "', 1)")
            End If

            'efetuando devolução de adiantamento ao Fornecedor
            If CDbl(txt_Operacao.Text) = 6 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Devolução Adiantamento ao Fornecedor Informado."
                Application.DoEvents()

                ' Operation 6 mirrors operation 2 in the same way as 8 mirrors 4: VL_ENTRADA,
                ' swapped accounts and the X_ADTO_FORNECEDOR flag.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" & _
                                          "CD_ENTIDADE, " & _
                                          "               CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                                         CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                 CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_ENTRADA, " & _
                                          "                                              DT_LANCAMENTO, " & _
                                          "                                                             " & _
                                          "                                                             " & _
                                          "                                              CD_LCTO_TRANSFERENCIA, " & _
                                          "                  DS_REFERENTE,               X_ADTO_FORNECEDOR)" & _
                                          "VALUES                                (" & _
                                          txt_Entidade.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'" & X_Referente & "', 1)")
            End If

            'efetuando adiantamento ao Cliente
            If CDbl(txt_Operacao.Text) = 3 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente Informado."
                Application.DoEvents()

                ' Operation 3 keeps the form's account order but records the amount in VL_ENTRADA,
                ' flagged X_ADTO_CLIENTE. Client advances use the opposite amount columns from the
                ' supplier operations 2 and 6.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    " & _
                                          "CD_ENTIDADE, " & _
                                          "                  CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                 CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                 CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_ENTRADA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "             DS_REFERENTE, X_ADTO_CLIENTE)" & _
                                          "VALUES                                     (" & _
                                          txt_Entidade.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'" & X_Referente & "', 1)")
            End If

            'efetuando devolução de adiantamento ao Cliente
            If txt_Operacao.Text = 5 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Devolução Adiantamento ao Cliente Informado."
                Application.DoEvents()

                ' Operation 5 reverses operation 3: swapped accounts, amount in VL_SAIDA, still
                ' flagged X_ADTO_CLIENTE.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    " & _
                                          "CD_ENTIDADE, " & _
                                          "                  CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                  CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_SAIDA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "            DS_REFERENTE, X_ADTO_CLIENTE)" & _
                                          "VALUES                                     (" & _
                                          txt_Entidade.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'" & X_Referente & "', 1)")
            End If

            'efetuando Transferência de Crédito
            If CDbl(txt_Operacao.Text) = 7 Then
                ' Operation 7 writes two advance rows, one for the entity that owns each account,
                ' found by joining TBL_FINANCEIRO_CONTA_CORRENTE with TBL_ENTIDADES. The codes and
                ' names start empty and stay empty when the join finds no row.
                Dim X_Cod_Entidade_Origem, X_NM_Entidade_Origem, X_Cod_Entidade_Destino, X_NM_Entidade_Destino As String
                Dim X_Conta_Corrente As ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde ... Buscando Entidade Conta Corrente Saída."
                Application.DoEvents()

                X_Cod_Entidade_Origem = ""
                X_NM_Entidade_Origem = ""

                X_Conta_Corrente = New ADODB.Recordset

                X_Conta_Corrente.ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is a client-side cursor, which gives a real RecordCount for the
                ' > 0 tests below. The same recordset serves both lookups and is closed between
                ' them.
                X_Conta_Corrente.CursorLocation = 3

                With X_Conta_Corrente
                    If .State = 1 Then
                        .Close()
                    End If

                    X_SQL = "SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_ENTIDADE, dbo.TBL_ENTIDADES.DS_ENTIDADE " & _
                                "FROM dbo.TBL_ENTIDADES " & _
                                "INNER JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE ON dbo.TBL_ENTIDADES.CD_ENTIDADE = dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_ENTIDADE " & _
                                "WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Conta_Corrente, X_SQL)

                    X_SQL = String.Empty

                    If .RecordCount > 0 Then
                        X_Cod_Entidade_Origem = .Fields("CD_ENTIDADE").Value
                        ' Only the first 40 characters of the entity name are kept. They go into
                        ' the description text of the opposite row.
                        X_NM_Entidade_Origem = Mid(.Fields("DS_ENTIDADE").Value, 1, 40)
                    End If
                End With

                frm_Principal.st_Status.Text = "Aguarde ... Buscando Entidade Conta Corrente Entrada."
                Application.DoEvents()

                X_Cod_Entidade_Destino = ""
                X_NM_Entidade_Destino = ""

                With X_Conta_Corrente
                    If .State = 1 Then
                        .Close()
                    End If

                    X_SQL = "SELECT dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_ENTIDADE, dbo.TBL_ENTIDADES.DS_ENTIDADE " & _
                                "FROM dbo.TBL_ENTIDADES " & _
                                "INNER JOIN dbo.TBL_FINANCEIRO_CONTA_CORRENTE ON dbo.TBL_ENTIDADES.CD_ENTIDADE = dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_ENTIDADE " & _
                                "WHERE (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Conta_Corrente, X_SQL)

                    X_SQL = String.Empty

                    If .RecordCount > 0 Then
                        X_Cod_Entidade_Destino = .Fields("CD_ENTIDADE").Value
                        X_NM_Entidade_Destino = Mid(.Fields("DS_ENTIDADE").Value, 1, 40)
                    End If
                End With

                If X_Conta_Corrente.State = 1 Then X_Conta_Corrente.Close()

                X_Conta_Corrente = Nothing

                frm_Principal.st_Status.Text = "Aguarde ... Limpando Dados Adiantamento Transferência Atual."
                Application.DoEvents()

                ' Rows linked to this transfer are deleted once, before both inserts. Another
                ' delete placed between the two inserts would remove the exit row.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)

                frm_Principal.st_Status.Text = "Aguarde ... Gerando Transferência de Crédito - Saída."
                Application.DoEvents()

                ' The exit row belongs to the origin entity, keeps the form's account order, puts
                ' the amount in VL_SAIDA and names the destination in DS_REFERENTE. For example,
                ' moving 100 from account 10 (entity 5) to account 20 (entity 8) gives entity 5,
                ' entrada 20, saída 10 and VL_SAIDA 100.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    " & _
                                          "CD_ENTIDADE, " & _
                                          "                              CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                  CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_SAIDA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "   DS_REFERENTE, " & _
                                          "                                                                                               X_ADTO_CLIENTE)" & _
                                          "VALUES                                     (" & _
                                          X_Cod_Entidade_Origem & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'TRANSFERENCIA DE CREDITO PARA O CLIENTE: " & X_Cod_Entidade_Destino & " - " & X_NM_Entidade_Destino.Replace("'", "''") & "', 1)")

                frm_Principal.st_Status.Text = "Aguarde ... Gerando Transferência de Crédito - Entrada."
                Application.DoEvents()

                ' The entry row belongs to the destination entity, swaps the accounts, puts the
                ' amount in VL_ENTRADA and names the origin. Continuing the example, this gives
                ' entity 8, entrada 10, saída 20 and VL_ENTRADA 100. Quotes in both names are
                ' doubled for the SQL literal.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    " & _
                                          "CD_ENTIDADE, " & _
                                          "                                CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "                CD_CONTA_CORRENTE_SAIDA, " & _
                                          "                  CD_EMPRESA, " & _
                                          "            CD_FILIAL, " & _
                                          "            VL_ENTRADA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                                                              " & _
                                          "                                                              " & _
                                          "                                               CD_LCTO_TRANSFERENCIA, " & _
                                          "   DS_REFERENTE, " & _
                                          "                                                                                                   X_ADTO_CLIENTE)" & _
                                          "VALUES                                     (" & _
                                          X_Cod_Entidade_Destino & ", " & _
                                          txt_Conta_Corrente_Saida.Text & ", " & _
                                          txt_Conta_Corrente_Entrada.Text & ", " & _
                                          Variaveis.Codigo_Empresa & ", " & _
                                          Variaveis.Codigo_Filial & ", " & _
                                          Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtLancamento.Text), "yyyy/MM/dd") & "',102), " & _
                                          txt_Codigo.Text & ", " & _
                                          "'TRANSFERENCIA DE CREDITO ORIGEM CLIENTE: " & X_Cod_Entidade_Origem & " - " & X_NM_Entidade_Origem.Replace("'", "''") & "', 1)")
            End If

            'efetuando gravação de Pagamentos antecipados.
            If CDbl(txt_Operacao.Text) = 9 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gravando Pagamentos antecipados."
                Application.DoEvents()

                ' Operation 9 uses the prepayments table with the same delete-then-insert pattern.
                ' Only the entry account is stored, the amount goes in VL_ENTRADA, the date is a
                ' 'yyyyMMdd' literal, the access key is quoted with its quotes doubled,
                ' DT_CADASTRO takes the server's GETDATE() and X_BAIXADO starts at 0.
                ' String.Format fills placeholders 0 to 8 in the order of the array.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS WHERE CD_LCTO_TRANSFERENCIA = " & txt_Codigo.Text)
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS( " & _
                                          "CD_ENTIDADE, " & _
                                          "        CD_EMPRESA, " & _
                                          "     CD_FILIAL, " & _
                                          "      VL_ENTRADA, " & _
                                          "                                               DT_LANCAMENTO, " & _
                                          "                    CD_LCTO_TRANSFERENCIA, " & _
                                          "CD_CONTA_CORRENTE_ENTRADA, " & _
                                          "       NR_CHAVE_ACESSO, " & _
                                          "       DT_CADASTRO, " & _
                                          "CD_USUARIOAT    , " & _
                                          "X_BAIXADO)" & _
                                          String.Format("VALUES                                     ({0}, {1}, {2}, {3}, '{4}' , {5},    {6}, '{7}',GETDATE(),   {8},0)", {txt_Entidade.Text, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Replace(CDbl(txt_VlTransferencia.Text), ",", "."), Format(CDate(txt_DtLancamento.Text), "yyyyMMdd"), txt_Codigo.Text, txt_Conta_Corrente_Entrada.Text, txtChaveAcesso.Text.Replace("'", "''"), Variaveis.Codigo_Usuario}))
            End If

            ' With web-service integration switched on, the transfer's code goes to
            ' LctoCtb_Lancamentos_Diarios_Transferencias with two True flags. A non-numeric code
            ' exits here, which also skips the final status text and the cost step.
            If Variaveis.X_WebService = True Then
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

                Dim _integracaoFiscais As New Mivorio_Tributario()

                Dim conexao As New jalneMex.Conexao

                ' The Conexao object is filled with the main connection, the log connection and
                ' the log database name from the shared connection settings.
                conexao.CnBanco_Principal = ConexaoBd.CnBanco
                conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                conexao.X_Database_Log_Principal = Variaveis.X_Database_Log

                Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                _integracaoFiscais.LctoCtb_Lancamentos_Diarios_Transferencias(CInt(lbl_Cod.Text), True, True)
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' A fresh CancelEventArgs is passed to btn_Custos_Click. Cost detailing opens
            ' automatically only when the costs button is enabled and
            ' X_Detalhar_Custos_Transferencia_Automatico is set.
            E_CancelEventArgs = New CancelEventArgs()

            If btn_Custos.Enabled = True Then
                If X_Detalhar_Custos_Transferencia_Automatico = True Then
                    Call btn_Custos_Click(Me, E_CancelEventArgs)
                End If
            End If
        Catch ex As Exception
            ' Pending edits on an open recordset are cancelled so a half-filled row is not kept
            ' for a later Update. Rows already written by earlier Execute calls are not rolled
            ' back here.
            If TbTransferencias.State = 1 Then TbTransferencias.CancelUpdate()

            ' Trata_Erros receives the exception message with this method's name appended, and the
            ' form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
