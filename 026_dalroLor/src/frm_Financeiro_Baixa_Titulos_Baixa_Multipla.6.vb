' Settles, in one batch, the titles listed in dgv_Titulos as receivables or payables, chosen by
' the text of the selected tab. Baixar_Titulos first checks the user's cash session, required
' header fields, configuration flags, the accounting period, the user's limit and a confirmation,
' and stops before writing anything when one fails. For receivables it writes a settlement row per
' grid row with a positive balance, then runs card-fee, credit-limit, accounting, cost-centre and
' commission steps from that row; payables go to BaixaMultiplaContaPagar. Fee entries gathered in
' the loop are accounted at the end, after the advance step and optional receipts, and the form
' then disposes itself.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor.Financeiro
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico

Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Operacoes

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum Busca_Data As Byte
        ''' <summary>
        ''' Passed to Busca_DataHora_Servidor when only the server date is needed, as for the
        ''' card-fee title's emission and launch dates; the result is stored in a Date.
        ''' </summary>
        DataCompleta = 1
        ''' <summary>
        ''' Used for DT_ATUALIZACAO of each settlement row, so that field carries the server date
        ''' together with the time.
        ''' </summary>
        Ambos = 4
    End Enum

    ''' <summary>
    ''' Runs the whole settlement in one pass. Each Exit Sub before the receivable loop leaves the
    ''' database untouched. Once the loop starts, an exception jumps to the Catch, which only
    ''' reports it; rows already written by earlier iterations stay as they are.
    ''' </summary>
    Private Sub Baixar_Titulos()
        Try

            ' Filled from the last card-fee entry written in the receivable loop and read again by
            ' the final contabilizarTarifa calls, for payables and for a receivable batch that
            ' wrote no fee entry.
            Dim Codigo_Historico_Caixa As Integer,
                Codigo_Filial As Integer
            ' One pair per card-fee entry: the key is the CD_LANCAMENTO of the daily
            ' current-account entry, the value its CD_FILIAL. The final step walks this list in
            ' insertion order.
            Dim tarifasContabilizar As New List(Of KeyValuePair(Of Integer, Integer))
            ' Assigned only for rows whose CD_NOTA_FATURAMENTO is numeric. It is read only when
            ' percentualComissao is above 0, and that value is reset for every row and set only in
            ' the same branch, so a stale sale from an earlier row is never used.
            Dim vendaLancamentoComissao As Mivorio.Empresarial.Dominio.Entidades.NotasFaturamento

            ' Looks up the cash history of the logged-in user, with 0 as the second argument; a
            ' Nothing result leads to the opening prompt below.
            Dim _recebimentoHistoricoCaixa = _financeiroRepositorio.ObterHistoricoCaixa(New Mivorio.Empresarial.Entities.Usuarios.Usuario With {.Codigo = Variaveis.Codigo_Usuario}, 0)

            ' Integer.Parse throws when the global user code is not numeric, and the Catch at the
            ' end then reports the error.
            Dim codigoContaCorrenteUsuario As Integer? = _repositorioUsuario.ObterUsuario(Integer.Parse((Variaveis.Codigo_Usuario))).CodigoContaCorrente

            ' The cash-session check applies only to users linked to a current account with a code
            ' above 0; users without one go straight to validation.
            If codigoContaCorrenteUsuario.HasValue AndAlso
               codigoContaCorrenteUsuario.GetValueOrDefault() > 0 Then
                If _recebimentoHistoricoCaixa Is Nothing Then
                    Dim mensagemAberturaLacamento As String = RetornarTextoAberturaCaixa()
                    ' Yes registers a new cash history and the run continues; No leaves the method
                    ' before any validation or write.
                    If MsgBox(mensagemAberturaLacamento, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        CadastrarHistoricoCaixa()
                    ElseIf _recebimentoHistoricoCaixa Is Nothing Then
                        Exit Sub
                    End If
                End If

            End If


            ' DoEvents lets the status bar repaint before the database reads below block the
            ' interface thread.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The management-account field gets an empty message first because whether it is
            ' required depends on the two configuration reads below; the four header fields that
            ' follow are checked on every run.
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial, "")
            ' These checks only record errors on the shared error provider; the run stops later,
            ' at Verifica_ErrorProvider, so the user sees every invalid field at once.
            If Not IsNumeric(Me.txt_Moeda.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Moeda, "Código da Moeda é Obrigatório.")
            If Not IsNumeric(Me.txt_Historico.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Historico, "Código da Histórico Contábil é Obrigatório.")
            If Not IsNumeric(Me.txt_Conta_Corrente_Baixa.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente_Baixa, "Código da Conta Corrente é Obrigatório.")
            If Not IsDate(Me.txt_DtRecebimento.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtRecebimento, "A Data de Recebimento é Obrigatório.")


            ' The company code is concatenated into the query. A True company flag for cost-centre
            ' distribution or a True system-wide flag makes the management account mandatory.
            Dim x_Distribuir_Centro_Custo_Plano_Conta_Gerencial As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL FROM TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}")
            Dim x_Conta_Gerencial_Obrigatoria As Boolean = retornarValorConsulta(Of Boolean)("SELECT X_CONTA_GERENCIAL_OBRIGATORIA  FROM SEL_CONFIGURACOES_PADRAO_SISTEMA")
            If x_Distribuir_Centro_Custo_Plano_Conta_Gerencial Or x_Conta_Gerencial_Obrigatoria Then
                ' Even when required, the management account is enforced only while its panel is
                ' visible, so hiding pnl_ContaGerencial disables this check.
                If Not IsNumeric(Me.txt_Conta_Gerencial.Text) AndAlso Me.pnl_ContaGerencial.Visible Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial, "Código da Conta Gerencial é Obrigatório.")
            End If

            ' A True result for company, branch and receipt date ends the run with no further
            ' message from this method.
            If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Me.txt_DtRecebimento.Text) Then
                Exit Sub
            End If

            ' Runs before the error-provider check, so anything it flags there also blocks the
            ' batch.
            If Cod_Conta_Contabil > 0 Then
                Call Verifica_Conta_CTB_Conta_Corrente()
            End If

            ' Any recorded error shows one warning, moves focus to a field with an error and ends
            ' the run.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The number of days allowed is judged by Verifica_Dias_Alterar_Dados from the receipt
            ' date; False ends the run.
            If Verifica_Dias_Alterar_Dados(Me, Me.txt_DtRecebimento.Text) = False Then Exit Sub

            Dim Msg_Auxiliar_Erro As String

            ' All three conditions are joined with And, so each is evaluated; the total label's
            ' text is converted implicitly for the comparison with 0.
            If Me.cmb_Baixa_Adto_Cliente.Text = "Sim" And Variaveis.X_Permitir_Baixar_Adto = True And Me.lbl_VlSaldo_Total_Selecionado.Text > 0 Then
                Msg_Auxiliar_Erro = String.Empty
                ' Msg_Auxiliar_Erro is filled by Valor_Adto_Inferior with the advance amount, then
                ' shown through CDbl and the Standard format; for example an advance of 300
                ' against titles of 500 shows 300 with two decimals and stops the batch.
                If Valor_Adto_Inferior(Msg_Auxiliar_Erro) Then
                    MsgBox("Valor de Adiantamento é Menor que o Valor Total dos Títulos." & vbCrLf & "Valor de Adiantamento: R$ " & Format(CDbl(Msg_Auxiliar_Erro), "standard"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Both totals are kept as strings: each step converts with CDbl, adds and stores the
            ' sum back as text, e.g. "0" plus 150.5 becomes "150.5" in the current culture's
            ' decimal notation.
            Dim valor_Total_Titulos As String = 0
            Dim valorDescontoAuto As String = 0
            ' Set when at least one row's emission date is later than the receipt date; it selects
            ' the warning confirmation instead of the plain one.
            Dim Verifica_Data_Pagto As Boolean = False
            ' Despite its name, it collects the list of unauthorised payable titles shown and
            ' enforced further on; empty means none were found.
            Dim _distribuir_Adiantamento_Baixa As String = ""
            ' ---------------------------------------------------------------------------------
            ' Verifica se Existe Títulos Vinculados ao Pagamento Desses Títulos
            ' ---------------------------------------------------------------------------------
            If Me.tab_Principal.SelectedTab.Text = "Contas a Receber" Then
                ' Only for receivables with X_Exibe_Situacao_Baixa_Titulo set. The scan stops at
                ' the first row whose situation text is not empty, and the message that follows is
                ' informational: the batch goes on.
                If X_Exibe_Situacao_Baixa_Titulo = True Then
                    Dim Existe_Titulo_Vinculado_Pagamento As Boolean = False
                    Dim Msg_Existe_Titulo_Vinculado_Pagamento As String = String.Empty
                    For i As Integer = 0 To dgv_Titulos.RowCount - 1
                        If Get_Situacao_Titulo_Financeiro(Me, dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value) <> "" Then
                            Existe_Titulo_Vinculado_Pagamento = True
                            Exit For
                        End If
                    Next
                    If Existe_Titulo_Vinculado_Pagamento Then
                        MsgBox("ATENÇÃO! " & vbCrLf & "EXISTE(M) TÍTULO(S) COM SITUAÇÃO VINCULADA", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                End If
            End If

            ' Totals cover every grid row, not only those with a positive VL_SALDO, and are summed
            ' from VL_SALDO_TOTAL.
            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Contas a Receber"
                    For i As Integer = 0 To dgv_Titulos.RowCount - 1
                        ' Receipt date and emission date are both parsed with CDate, so the
                        ' comparison follows the current culture's date format.
                        If CDate(Me.txt_DtRecebimento.Text) < CDate(Me.dgv_Titulos.Rows(i).Cells("DT_EMISSAO").Value) Then Verifica_Data_Pagto = True
                        valor_Total_Titulos = CDbl(valor_Total_Titulos) + CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value)
                        ' Convention discount is a percentage of VL_SALDO_TOTAL, e.g. a balance of
                        ' 200 with 5 percent adds 10; it is recomputed per row when the settlement
                        ' is written.
                        If CDbl(dgv_Titulos.Rows(i).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) > 0 Then
                            valorDescontoAuto = CDbl(valorDescontoAuto) + (CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value) * (CDbl(dgv_Titulos.Rows(i).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) / 100))
                        End If
                    Next
                Case "Contas a Pagar"
                    For i As Integer = 0 To dgv_Titulos.RowCount - 1
                        If CDate(Me.txt_DtRecebimento.Text) < CDate(Me.dgv_Titulos.Rows(i).Cells("DT_EMISSAO").Value) Then Verifica_Data_Pagto = True
                        ' With payment control on, each row marked "NÃO" in X_AUTORIZADO_EXTENSO
                        ' adds a line with document, instalment and due date; the heading is added
                        ' only before the first such line.
                        If X_Controle_Pagamento Then
                            If Me.dgv_Titulos.Rows(i).Cells("X_AUTORIZADO_EXTENSO").Value = "NÃO" Then
                                If Trim(_distribuir_Adiantamento_Baixa) = "" Then
                                    _distribuir_Adiantamento_Baixa = "Relação de Títulos não Autorizados" & vbCrLf & vbCrLf
                                    _distribuir_Adiantamento_Baixa = _distribuir_Adiantamento_Baixa & "Título Nr.: " & dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value & " Parcela: " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & " Vencimento: " & dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value & vbCrLf
                                Else
                                    _distribuir_Adiantamento_Baixa = _distribuir_Adiantamento_Baixa & "Título Nr.: " & dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value & " Parcela: " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & " Vencimento: " & dgv_Titulos.Rows(i).Cells("DT_VENCIMENTO").Value & vbCrLf
                                End If
                            End If
                        End If
                        ' Payables have no convention discount; only the balance total and the
                        ' emission-date check are gathered here.
                        valor_Total_Titulos = CDbl(valor_Total_Titulos) + CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value)

                    Next

            End Select

            ' Informational only; the discount shown here is the sum of all rows, while each row's
            ' share is written separately in the loop.
            If CDbl(valorDescontoAuto) > 0 Then
                MsgBox("ALGUNS TÍTULOS POSSUEM DESCONTOS AUTOMÁTICOS DE ACORDO COM O CONVÊNIO!" & vbCrLf & "Desconto Concedido: " & Format(CDbl(valorDescontoAuto), "Standard"), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            If X_Controle_Pagamento Then
                ' A single unauthorised payable title blocks the whole batch after listing all of
                ' them.
                If Not Trim(_distribuir_Adiantamento_Baixa) = "" Then
                    MsgBox(_distribuir_Adiantamento_Baixa, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' An empty grid or rows whose balances add up to 0 or less end the run here.
            If CDbl(valor_Total_Titulos) <= 0 Then
                MsgBox("Nenhum Título a Baixar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' ---------------------------------------------------------------------------------
            ' Alerta ao Usuario Quando Existir Títulos com Data de Pagamento Anterior a Data de Emissão
            ' ---------------------------------------------------------------------------------
            If Verifica_Data_Pagto Then
                ' Receivables and payables get the same question with different wording; answering
                ' No ends the run, and the total shown is the one summed above.
                Select Case Me.tab_Principal.SelectedTab.Text
                    Case "Contas a Receber"
                        If MsgBox("Existem Títulos com Data de Recebimento Anterior a Data de Emissão!" & vbCrLf & "Confirma Baixa dos Títulos?" & vbCrLf & vbCrLf & "Total Selecionado: " & Format(CDbl(valor_Total_Titulos), "Standard"), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    Case "Contas a Pagar"
                        If MsgBox("Existem Títulos com Data de Pagamento Anterior a Data de Emissão!" & vbCrLf & "Confirma Baixa dos Títulos?" & vbCrLf & vbCrLf & "Total Selecionado: " & Format(CDbl(valor_Total_Titulos), "Standard"), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                End Select
            Else
                ' DefaultButton2 makes No the default, so pressing Enter cancels the batch.
                If MsgBox("Confirma Baixa do Valor Total Selecionado de : " & Format(CDbl(valor_Total_Titulos), "Standard"), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' ---------------------------------------------------------------------------------
            ' Verifica Limite Baixa de Títulos Usuário
            ' ---------------------------------------------------------------------------------
            Dim Limite_Baixa As String = ""
            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Contas a Receber"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Receber."
                    Application.DoEvents()
                    ' The limit is read per user from the column for the active tab; 0 or below
                    ' means no limit. For example a limit of 1000 against a total of 1200 blocks
                    ' the batch, while a limit of 0 lets it through.
                    Limite_Baixa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                    If CDbl(Limite_Baixa) > 0 And CDbl(Limite_Baixa) < CDbl(valor_Total_Titulos) Then
                        MsgBox("Valor do Recebimento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                Case "Contas a Pagar"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Pagar."
                    Application.DoEvents()
                    Limite_Baixa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                    If CDbl(Limite_Baixa) > 0 And CDbl(Limite_Baixa) < CDbl(valor_Total_Titulos) Then
                        MsgBox("Valor do Pagamento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
            End Select

            ' Item number of the settlement written for the current row; it is reused by the
            ' credit-limit procedure and the cost-centre split of that same row.
            Dim Nr_Item_Parcela As String = ""
            ' One object is shared by all rows; each row overwrites its fields before the split,
            ' and the centre and account codes are assigned only when their text boxes are
            ' numeric.
            Dim Cls_Cc As Centro_Custo_Baixa = New Centro_Custo_Baixa()
            ' Points to the same recordset object as Insert_TBL_Titulos_ARECEBER_Baixas_Recibo for
            ' each row, so writes through either name reach the same record.
            Dim Insert_TBL_Titulos_ARECEBER_Baixas As ADODB.Recordset
            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Contas a Receber"

                    ' Guards against an empty grid before the loading screen and the recordset are
                    ' set up.
                    If Me.dgv_Titulos.RowCount <= 0 Then Exit Sub

                    Dim Ctrl As Integer = 0
                    Dim Comando_SQL As String
                    ' Created once and reused for every row: it is closed and reopened per row,
                    ' and its client-side cursor keeps the last saved row readable after Update.
                    Dim Insert_TBL_Titulos_ARECEBER_Baixas_Recibo As New ADODB.Recordset
                    Dim Verifica_Remessa As Boolean = False
                    Dim Msg_Envio_Convenio_Boleto As String = ""
                    ' Becomes True as soon as any payment-gateway check returns messages, and then
                    ' ends the run after the loop.
                    Dim Falha_Convenio_Boleto As Boolean = False
                    Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.ActiveConnection = ConexaoBd.CnBanco
                    Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Paired with Loading_Fim after the loop.
                    Loading_Inicia(False)
                    For Ctrl = 0 To Me.dgv_Titulos.RowCount - 1
                        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                        Application.DoEvents()
                        ' Receipt rows of the launch code are deleted before the gateway check and
                        ' the balance check, so they are removed even for rows that are skipped
                        ' further on.
                        Call Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value)

                        ' Reads the instalment of the current row; only its Convenio decides
                        ' whether the gateway check runs.
                        Dim _parcelaTitulo = _repositorioFinanceiro.ObterParcelaTituloReceberNumeroParcela(CInt(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value), CInt(Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value))

                        If Not IsNothing(_parcelaTitulo.Convenio) Then

                            ' Only agreements with BoletoMundiPagg set go through the
                            ' payment-gateway service; other agreements and rows without one go
                            ' straight to the write.
                            If _repositorioFinanceiro.ObterConvenio(_parcelaTitulo.Convenio).BoletoMundiPagg Then

                                ' A new service is created for each such row with the current
                                ' company, branch and repository instance.
                                integracaoPagarMeServico = New IntegracaoPagarMeServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, RepositorioBaseEmpresarial.ObterInstancia)

                                ' Each returned item is treated as a message to show, and any
                                ' message at all marks the row as failed.
                                Dim itensVerificarECancelar = integracaoPagarMeServico.VerificarECancelar(_parcelaTitulo)

                                For Each itemVerificarECancelar In itensVerificarECancelar

                                    Msg_Envio_Convenio_Boleto += $"{itemVerificarECancelar}{vbNewLine}"

                                Next

                                If itensVerificarECancelar.Any() Then
                                    Falha_Convenio_Boleto = True
                                    ' Skips everything else for this row, including the settlement
                                    ' write; the loop moves on to the next row.
                                    Continue For
                                End If

                                ' Recorded only when the gateway check returned nothing, so the
                                ' final message lists failures and successes together.
                                Msg_Envio_Convenio_Boleto += $"{$"Parcela: {_parcelaTitulo.Codigo} - Baixada com sucesso."}{vbNewLine}"

                            End If

                        End If

                        Insert_TBL_Titulos_ARECEBER_Baixas = Insert_TBL_Titulos_ARECEBER_Baixas_Recibo
                        ' Rows with a balance of 0 or less get no settlement, credit limit,
                        ' accounting or commission step.
                        If CDbl(Me.dgv_Titulos.Rows(Ctrl).Cells("VL_SALDO").Value) > 0 Then
                            ' State 1 is the open state in ADO; reopening an open recordset raises
                            ' an error, so the previous row's cursor is closed first.
                            If Insert_TBL_Titulos_ARECEBER_Baixas.State = 1 Then Insert_TBL_Titulos_ARECEBER_Baixas.Close()
                            ' The filter on CD_LANCAMENTO = 0 only opens an updatable cursor over
                            ' the listed columns for AddNew; a field not listed here cannot be
                            ' assigned through this recordset.
                            Comando_SQL = "SELECT CD_LANCAMENTO, CD_FORMA_PAGAMENTO, CD_ORIGEM_DADOS, NR_PARCELA, CD_MOEDA, CD_ITEM, CD_ID, CD_EMPRESA, CD_HISTORICO, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_USUARIO_CONCILIACAO, DT_PAGAMENTO, DT_CONCILIACAO, CD_LANCAMENTO_CHEQUE, DT_CONCILIACAO_SERVER, DT_CADASTRO, DT_ATUALIZACAO, NR_CHEQUE, CD_ENTIDADE_CHEQUE, CD_BACEN_CHEQUE, VL_PAGAMENTO, VL_JURO, VL_MULTA, VL_DESCONTO, VL_VARIACAO, CD_CONTA_CONTABIL, DS_OBS, X_GERAR_OCORRENCIA_BAIXA, CD_NOTA_FATURAMENTO, CD_TABELA_CONTABIL FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                            Insert_TBL_Titulos_ARECEBER_Baixas.Open(Comando_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            Comando_SQL = String.Empty
                            Insert_TBL_Titulos_ARECEBER_Baixas.AddNew()
                            ' The item number is computed from the existing settlements of this
                            ' launch code and instalment only, both taken from the current grid
                            ' row.
                            Nr_Item_Parcela = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value & " And NR_PARCELA = " & Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value)
                            ' The launch code and the instalment number checked here both come
                            ' from this grid's row.
                            If Verifica_Comando_Baixa_Comando_Alteracao_Convenio_Boleto("CR", Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value, Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value) Then
                                ' X_GEROU_REMESSA is read only when the call above returns True;
                                ' otherwise the remittance prompt further on is skipped.
                                Verifica_Remessa = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_GEROU_REMESSA", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA_BAIXA_TITULOS", "CD_LANCAMENTO = " & Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value, "", ""))
                            Else
                                Verifica_Remessa = False
                            End If

                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_LANCAMENTO").Value = Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_MOEDA").Value = Me.txt_Moeda.Text
                            ' The receipt date is stored from the text box, leaving the conversion
                            ' to ADO.
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("DT_PAGAMENTO").Value = Me.txt_DtRecebimento.Text
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_ITEM").Value = Nr_Item_Parcela
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_CONTA_CORRENTE").Value = Me.txt_Conta_Corrente_Baixa.Text
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_HISTORICO").Value = Me.txt_Historico.Text
                            ' Every settlement written here carries the fixed origin value 30.
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_ORIGEM_DADOS").Value = 30
                            ' Written through the Recibo name, but it is the same open record as
                            ' Insert_TBL_Titulos_ARECEBER_Baixas; a non-numeric table code is
                            ' stored as NULL.
                            Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.Fields("CD_TABELA_CONTABIL").Value = If(Not IsNumeric(txtTabelaContabil.Text), DBNull.Value, txtTabelaContabil.Text)
                            ' The receivable is looked up twice, once for the test and once for
                            ' the value; a non-numeric billing-note code is stored as NULL.
                            Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.Fields("CD_NOTA_FATURAMENTO").Value = If(Not IsNumeric(_financeiroRepositorio.ObterContasAReceber(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value).CodigoNotaFaturamento), DBNull.Value, _financeiroRepositorio.ObterContasAReceber(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value).CodigoNotaFaturamento)
                            ' A typed payment form overrides the one stored on the receivable.
                            If IsNumeric(txt_FrPagto.Text) Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_FORMA_PAGAMENTO").Value = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER", "CD_LANCAMENTO = " & Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value, "", "")
                            End If

                            ' Account precedence: the typed accounting account, then
                            ' Cod_Conta_Contabil when above 0, then the account found for the
                            ' row's entity.
                            If IsNumeric(txt_Conta_CTB.Text) Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_CONTA_CONTABIL").Value = txt_Conta_CTB.Text
                            ElseIf Cod_Conta_Contabil > 0 Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_CONTA_CONTABIL").Value = Cod_Conta_Contabil
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_CONTA_CONTABIL").Value = Busca_Conta_Contabil(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_ENTIDADE").Value)
                            End If

                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("NR_PARCELA").Value = Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value
                            ' The amount paid is the row's VL_SALDO, while interest, fine and
                            ' discount are stored in their own fields.
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("VL_PAGAMENTO").Value = CDbl(Me.dgv_Titulos.Rows(Ctrl).Cells("VL_SALDO").Value)
                            ' Reset for each row because the same variable held the batch total
                            ' shown earlier.
                            valorDescontoAuto = 0
                            If CDbl(Me.dgv_Titulos.Rows(Ctrl).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) > 0 Then
                                valorDescontoAuto = CDbl(Me.dgv_Titulos.Rows(Ctrl).Cells("VL_SALDO_TOTAL").Value) * (CDbl(Me.dgv_Titulos.Rows(Ctrl).Cells("PR_DESCONTO_CONVENIO_ENTIDADE").Value) / 100)
                            End If

                            ' Example: VL_SALDO_TOTAL 200 at 5 percent gives 10, plus a grid
                            ' discount of 3, so 13 is written.
                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("VL_DESCONTO").Value = CDbl(Me.dgv_Titulos.Rows(Ctrl).Cells("VL_DESCONTO").Value) + CDbl(valorDescontoAuto)
                            ' With X_Gerar_Multa_Separado off, interest and fine are written
                            ' together as interest, e.g. 2 and 4 become a VL_JURO of 6 and
                            ' VL_MULTA is left unset.
                            If Not X_Gerar_Multa_Separado Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("VL_JURO").Value = Me.dgv_Titulos.Rows(Ctrl).Cells("VL_JUROS").Value + Me.dgv_Titulos.Rows(Ctrl).Cells("VL_MULTA").Value
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("VL_JURO").Value = Me.dgv_Titulos.Rows(Ctrl).Cells("VL_JUROS").Value
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("VL_MULTA").Value = Me.dgv_Titulos.Rows(Ctrl).Cells("VL_MULTA").Value
                            End If

                            ' Cheque number, clearing code, issuing entity and cheque launch are
                            ' each stored only when numeric, otherwise as NULL.
                            If IsNumeric(Me.txt_NrCheque.Text) Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("NR_CHEQUE").Value = Me.txt_NrCheque.Text
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("NR_CHEQUE").Value = DBNull.Value
                            End If

                            If IsNumeric(Me.txt_Nr_Bacen_Cheque.Text) Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_BACEN_CHEQUE").Value = Me.txt_Nr_Bacen_Cheque.Text
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_BACEN_CHEQUE").Value = DBNull.Value
                            End If

                            If IsNumeric(Me.txt_Entidade_Cheque.Text) Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_ENTIDADE_CHEQUE").Value = Me.txt_Entidade_Cheque.Text
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_ENTIDADE_CHEQUE").Value = DBNull.Value
                            End If

                            If IsNumeric(Cd_Lancamento_Cheque) Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_LANCAMENTO_CHEQUE").Value = Cd_Lancamento_Cheque
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("CD_LANCAMENTO_CHEQUE").Value = DBNull.Value
                            End If

                            Insert_TBL_Titulos_ARECEBER_Baixas.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(Busca_Data.Ambos)

                            ' Blank or whitespace-only notes are stored as NULL.
                            If Trim(Me.txt_OBS.Text) <> "" Then
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("DS_OBS").Value = Me.txt_OBS.Text
                            Else
                                Insert_TBL_Titulos_ARECEBER_Baixas.Fields("DS_OBS").Value = DBNull.Value
                            End If

                            If Verifica_Remessa = True Then
                                ' Asked per row with a remittance. Only Yes sets the flag; No and
                                ' Cancel both leave it unset, and Cancel does not stop the batch.
                                If MsgBox("Título com Remessa Gerada, Gerar Ocorrência de Baixa?", vbCritical + vbQuestion + vbYesNoCancel, My.Application.Info.Title) = vbYes Then
                                    Insert_TBL_Titulos_ARECEBER_Baixas.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = 1
                                End If
                            End If
                            ' Saves the settlement; CD_ID and the other fields read below come
                            ' from this saved record.
                            Insert_TBL_Titulos_ARECEBER_Baixas.Update()

                            ' Links the new settlement id to the user's cash history under the
                            ' "CR" type.
                            AtualizarCodigoHistoricoCaixa(Variaveis.Codigo_Usuario, "CR", Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.Fields("CD_ID").Value)

                            ' A repository is created per row and disposed after the card-fee
                            ' steps, whether or not they run.
                            Dim _repositorioBase = New Mivorio.Empresarial.Repositorio.RepositorioBase

                            Dim _parcela = _repositorioBase.BuscarPorQuery($"SELECT CD_CLIENTE, CD_FORMA_PAGAMENTO, NR_DOCUMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = {Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value}")

                            ' Same precedence as the settlement's payment form: typed value first,
                            ' otherwise the receivable's own form. IIf evaluates both arguments.
                            Dim formaDePagamentoNravda As Integer = IIf(IsNumeric(txt_FrPagto.Text), txt_FrPagto.Text, _parcela.CD_FORMA_PAGAMENTO)

                            ' The card-fee steps run only when the payment form differs from the
                            ' one already on the receivable, so settling with the original form
                            ' creates no fee title.
                            If _parcela.CD_FORMA_PAGAMENTO <> formaDePagamentoNravda Then

                                Dim _formaDePagamento = _repositorioBase.BuscarPorQuery($"SELECT X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA, PR_ADMINISTRADORA_TEF, CD_CARTEIRA_PDV, CD_ENTIDADE_TEF, CD_TIPO_PAGAMENTO, VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {formaDePagamentoNravda}")

                                ' Both the flag on the payment form and a numeric PDV wallet are
                                ' required to create the card-fee title.
                                If _formaDePagamento.X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA AndAlso
                                IsNumeric(_formaDePagamento.CD_CARTEIRA_PDV) Then

                                    Dim _valor As Double
                                    Dim _valorTarifa As Double
                                    Dim _valorEntidadeTef As Double
                                    Dim _valorJuros As Double
                                    Dim _valorMulta As Double
                                    Dim _valorDesconto As Double

                                    _valor = dgv_Titulos.Rows(Ctrl).Cells("VL_SALDO").Value
                                    _valorJuros = dgv_Titulos.Rows(Ctrl).Cells("VL_JUROS").Value
                                    _valorMulta = dgv_Titulos.Rows(Ctrl).Cells("VL_MULTA").Value
                                    _valorDesconto = dgv_Titulos.Rows(Ctrl).Cells("VL_DESCONTO").Value

                                    ' Only the grid discount is used here, not the convention
                                    ' discount. Example: balance 1000, discount 0, interest 10 and
                                    ' fine 5 give 1015; an administrator rate of 3 gives a fee of
                                    ' 30.45 and a net 984.55 for the entity.
                                    Dim _valorTotal = _valor - _valorDesconto + _valorJuros + _valorMulta

                                    _valorTarifa = (_valorTotal * _formaDePagamento.PR_ADMINISTRADORA_TEF) / 100
                                    _valorEntidadeTef = _valorTotal - _valorTarifa

                                    ' Date only; it becomes the emission, launch and update date
                                    ' of the new title and the base for its due dates.
                                    Dim dataAtual As Date = Busca_DataHora_Servidor(Busca_Data.DataCompleta)

                                    Dim Insert_TBL_Financeiro_ARECEBER_Titulos As New ADODB.Recordset

                                    Insert_TBL_Financeiro_ARECEBER_Titulos.ActiveConnection = ConexaoBd.CnBanco
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                    ' Opens an updatable cursor on the receivables table for
                                    ' AddNew; the new title belongs to the card-processing entity,
                                    ' not to the customer.
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Open("SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                    Insert_TBL_Financeiro_ARECEBER_Titulos.AddNew()

                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("DT_ATUALIZACAO").Value = dataAtual
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial

                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_CLIENTE").Value = _formaDePagamento.CD_ENTIDADE_TEF
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_FORMA_PAGAMENTO").Value = formaDePagamentoNravda
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_CARTEIRA").Value = _formaDePagamento.CD_CARTEIRA_PDV
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("DT_EMISSAO").Value = dataAtual
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("DT_LANCAMENTO").Value = dataAtual
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("NR_DOCUMENTO").Value = _parcela.NR_DOCUMENTO

                                    ' The title carries the net amount; any extra instalment
                                    ' percentage below is applied after it is saved, so it does
                                    ' not change VL_TITULO.
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("VL_TITULO").Value = _valorEntidadeTef
                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("DS_ESPECIE").Value = "TEF"

                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Update()

                                    ' The launch code generated on Update becomes the parent of
                                    ' the instalments inserted below.
                                    Dim codigoLancamento As Integer = Insert_TBL_Financeiro_ARECEBER_Titulos.Fields("CD_LANCAMENTO").Value

                                    Insert_TBL_Financeiro_ARECEBER_Titulos.Close()

                                    ' Instalments are generated only when the payment form has a
                                    ' payment type other than 0; otherwise the title has none from
                                    ' this method.
                                    If _formaDePagamento.CD_TIPO_PAGAMENTO <> 0 Then

                                        If _formaDePagamento.PR_ADICIONAL_PARCELAS > 0 Then
                                            ' Example: 984.55 with 2 percent becomes 984.55 plus
                                            ' 19.691, i.e. 1004.241, which is then split across
                                            ' the instalments.
                                            _valorEntidadeTef = _valorEntidadeTef + ((_valorEntidadeTef * _formaDePagamento.PR_ADICIONAL_PARCELAS) / 100)
                                        End If

                                        Dim rs As New ADODB.Recordset
                                        rs.ActiveConnection = ConexaoBd.CnBanco
                                        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                        ' Each row of day offsets produces one instalment; with
                                        ' none, no instalment is inserted.
                                        Abrir_RecordSet("Gravar", Me.Name, Nothing, rs,
                                                        $"SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = {formaDePagamentoNravda})")

                                        If rs.RecordCount > 0 Then

                                            ' Passed to CalcularValorAjusteParcela to decide how
                                            ' the rounding difference is spread.
                                            Dim dividirDiferencaPrimeiraParcela = retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {formaDePagamentoNravda}")

                                            Dim valorAjuste As Double
                                            Dim diferencaPrimeiraParcela As Double
                                            Dim valorAjusteParcela As Double

                                            If _valorEntidadeTef > 0 Then

                                                ' Example with three offsets: 1004.241 / 3 =
                                                ' 334.747, truncated to 334.74; the difference
                                                ' 1004.241 - 1004.22 = 0.021 is formatted to 0.02.
                                                valorAjuste = Truncate(_valorEntidadeTef / rs.RecordCount, 2)
                                                ' Cuts the text after two digits past the first
                                                ' comma of the Standard-formatted value, which
                                                ' assumes a comma decimal separator.
                                                valorAjuste = Strings.Left(valorAjuste, InStr(1, Format(valorAjuste, "Standard"), ",", CompareMethod.Binary) + 2)
                                                diferencaPrimeiraParcela = Format(_valorEntidadeTef - (valorAjuste * rs.RecordCount), "0.00")

                                            End If

                                            ' A net value of 0 or below leaves valorAjuste at 0,
                                            ' so no instalment is inserted.
                                            If valorAjuste > 0 Then

                                                Dim _param = New CalculoDataVencimentoOpcoes With {
                                                                                                    .CodigoCliente = _formaDePagamento.CD_ENTIDADE_TEF,
                                                                                                    .CodigoFormaPagamento = formaDePagamentoNravda,
                                                                                                    .DataBaseVencimento = dataAtual
                                                                                                    }

                                                ' The service is built once with the entity, payment
                                                ' form and base date and then asked for each due
                                                ' date in turn.
                                                Dim service = New CalculoDataVencimento(_param)

                                                While rs.EOF = False

                                                    ' Offsets are taken in the order the unordered query
                                                    ' returns them, one call per row.
                                                    Dim novaDataVencimento = service.ObterProximaDataVencimento(rs.Fields("Nr_Dias").Value)

                                                    ' AbsolutePosition is 1-based in ADO, so the first
                                                    ' row is position 1.
                                                    valorAjusteParcela = CalcularValorAjusteParcela(diferencaPrimeiraParcela, rs.AbsolutePosition, dividirDiferencaPrimeiraParcela)

                                                    ' The value is built in text and commas become dots
                                                    ' for SQL, e.g. 334.74 + 0.02 + 0 written as 334.76;
                                                    ' the instalment number is the day row's CD_ITEM and
                                                    ' the due date is quoted as text.
                                                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                                                              "(CD_LANCAMENTO,    CD_CARTEIRA,                      CD_USUARIO,       CD_USUARIOAT,     NR_PARCELA,                                DT_VENCIMENTO,      VL_PARCELA) " &
                                                                              $"VALUES                                               ({codigoLancamento}, {_formaDePagamento.CD_CARTEIRA_PDV}, {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, {rs.Fields("Cd_Item").Value}, '{novaDataVencimento}', {Replace(valorAjuste + valorAjusteParcela + _formaDePagamento.VL_ADICIONAL_PARCELAS, ",", ".")})")

                                                    rs.MoveNext()
                                                End While

                                            End If

                                            ' Cleared so that no split values are carried over to
                                            ' the next grid row.
                                            valorAjuste = 0
                                            diferencaPrimeiraParcela = 0
                                            valorAjusteParcela = 0

                                        End If

                                        rs.Close()
                                        rs = Nothing

                                    End If

                                    ' The fee entry uses the current account, history, accounting
                                    ' account, cost centre and management account set on the
                                    ' company for card fees.
                                    Dim _contasBancarias = _repositorioBase.BuscarPorQuery($"SELECT CD_CONTA_CORRENTE_TARIFA_TEF, CD_HISTORICO_TARIFA_TEF, CD_CONTA_CTB_TARIFA_TEF, CD_CENTRO_CUSTO_TARIFA_TEF, CD_CONTA_GERENCIAL_TARIFA_TEF FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}")

                                    Dim Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios As ADODB.Recordset

                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios = New ADODB.Recordset

                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.ActiveConnection = ConexaoBd.CnBanco
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Open("SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                    ' Round-trips through a dd/MM/yy string to drop the time part;
                                    ' parsing back follows the current culture.
                                    Dim Data_Pagamento_Sistema_Titulo As Date = CDate(Format(dataAtual, "dd/MM/yy"))
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.AddNew()

                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("DT_ATUALIZACAO").Value = dataAtual
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_ENTIDADE").Value = _formaDePagamento.CD_ENTIDADE_TEF
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_CONTA_CORRENTE").Value = _contasBancarias.CD_CONTA_CORRENTE_TARIFA_TEF
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_HISTORICO").Value = _contasBancarias.CD_HISTORICO_TARIFA_TEF
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("DT_LANCAMENTO").Value = Data_Pagamento_Sistema_Titulo
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("DT_CONTABIL").Value = Data_Pagamento_Sistema_Titulo
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("NR_DOCUMENTO").Value = _parcela.NR_DOCUMENTO
                                    ' The fee leaves the company's fee account as an outflow, e.g.
                                    ' 30.45 for the example above.
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("VL_SAIDA").Value = _valorTarifa
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_CONTA_SAIDA").Value = _contasBancarias.CD_CONTA_CTB_TARIFA_TEF
                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("DS_REFERENTE").Value = "TARIFA TEF"

                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Update()

                                    ' Every card-fee entry written in the batch is kept for
                                    ' contabilizarTarifa below.
                                    ' When no fee entry is written these two locals stay at 0.
                                    Codigo_Historico_Caixa = Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_LANCAMENTO").Value
                                    Codigo_Filial = Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Fields("CD_FILIAL").Value
                                    tarifasContabilizar.Add(New KeyValuePair(Of Integer, Integer)(Codigo_Historico_Caixa, Codigo_Filial))

                                    Insert_TBL_Financeiro_Conta_Corrente_Lancamentos_Diarios.Close()

                                    ' Both codes default to 0 and are taken from the company only
                                    ' when numeric.
                                    Dim codigoCentroCusto As Integer = 0
                                    Dim codigoContaGerencial As Integer = 0

                                    If IsNumeric(_contasBancarias.CD_CONTA_GERENCIAL_TARIFA_TEF) Then
                                        codigoContaGerencial = _contasBancarias.CD_CONTA_GERENCIAL_TARIFA_TEF
                                    End If

                                    If IsNumeric(_contasBancarias.CD_CENTRO_CUSTO_TARIFA_TEF) Then
                                        codigoCentroCusto = _contasBancarias.CD_CENTRO_CUSTO_TARIFA_TEF
                                    End If

                                    ' The split runs only with a cost centre; the management
                                    ' account may stay 0.
                                    If codigoCentroCusto <> 0 Then
                                        Dim _paramDesdobramento = New ParametrosDesdobrarTarifaTEF With {
                                        .codigoLancamento = Codigo_Historico_Caixa,
                                        .valorDesdobramento = _valorTarifa,
                                        .centroCusto = codigoCentroCusto,
                                        .contaGerencial = codigoContaGerencial,
                                        .contaCorrente = _contasBancarias.CD_CONTA_CORRENTE_TARIFA_TEF
                                    }

                                        ' Splits the fee amount of the daily entry just written,
                                        ' identified by its launch code.
                                        DesdobrarCustosTarifaTEF(_paramDesdobramento)
                                    End If

                                End If
                            End If

                            _repositorioBase.Dispose()


                            ' -----------------------------------------------------------------------------------------
                            ' Gera Limite de Crédito do Cliente
                            ' -----------------------------------------------------------------------------------------

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                            Application.DoEvents()

                            ' Parameters are concatenated in order: launch code, fixed 3, the
                            ' settlement item number, instalment, user and entity.
                            ConexaoBd.CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value & ", 3, " & Nr_Item_Parcela & ", " & Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value & ", " & Variaveis.Codigo_Usuario & ", " & Me.dgv_Titulos.Rows(Ctrl).Cells("CD_ENTIDADE").Value)

                            ' -----------------------------------------------------------------------------------------
                            ' Gera Os Lançamentos Contábeis
                            ' -----------------------------------------------------------------------------------------
                            If Variaveis.X_Contabilizar Then
                                frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
                                Application.DoEvents()
                                ' Rows without a billing note are accounted from the settlement;
                                ' rows with one are accounted by note and instalment.
                                If IsDBNull(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_NOTA_FATURAMENTO").Value) Then
                                    Dim _parametro As New Mivorio.Empresarial.Dominio.Entidades.Contabilizacao.ParametrosContabilizacoes

                                    _parametro.CodigoLancamento = Convert.ToInt32(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value)
                                    ' Instalment and item are read back from the settlement record
                                    ' saved above, so they match the row just written.
                                    _parametro.NumeroParcela = Convert.ToInt32(Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.Fields("NR_PARCELA").Value)
                                    _parametro.CodigoItem = Convert.ToInt32(Insert_TBL_Titulos_ARECEBER_Baixas_Recibo.Fields("CD_ITEM").Value)
                                    _parametro.OrigemContabilizacao =
                Mivorio.Empresarial.Entities.Financeiro.Enumeradores.OrigemContabilizacao.frm_Financeiro_Baixa_Titulos_Baixa_Multipla

                                    Dim _contabilizacoes As New jalneMex.Contabilizacao.Contabilizacao(_parametro)

                                    _contabilizacoes.ProcessarLancamento()

                                Else

                                    ' Note and instalment come straight from the grid cells,
                                    ' without conversion.
                                    Dim _cdNotaFaturamento = Me.dgv_Titulos.Rows(Ctrl).Cells("CD_NOTA_FATURAMENTO").Value

                                    Dim _parcelaNota = Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value

                                    Dim _contabilizacao As New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.Baixa_de_Titulos, _cdNotaFaturamento, _parcelaNota)
                                    'Variavel para utilizar o banco do executável
                                    jalneMex.Variaveis.CnBanco = ConexaoBd.CnBanco

                                    ' jalneMex.Variaveis.CnBanco must be set
                                    ' before this call.
                                    _contabilizacao.ProcessarLancamento()

                                End If
                            End If

                            ' Both panels must be visible for the split object to be filled; the
                            ' split itself then runs only with a numeric cost centre.
                            If pnl_CentrodeCusto.Visible And pnl_ContaGerencial.Visible Then
                                Cls_Cc.CD_CONTA_CORRENTE = Me.txt_Conta_Corrente_Baixa.Text
                                Cls_Cc.CD_ITEM_PARCELA = Nr_Item_Parcela
                                Cls_Cc.COD_LANCAMENTO = Me.dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value
                                ' Every split from this method uses the fixed origin value 15.
                                Cls_Cc.COD_ORIGEM = 15
                                Cls_Cc.DT_EMISSAO = Me.dgv_Titulos.Rows(Ctrl).Cells("DT_EMISSAO").Value
                                Cls_Cc.DT_LANCAMENTO = Me.txt_DtRecebimento.Text
                                Cls_Cc.DT_VENCIMENTO = Me.dgv_Titulos.Rows(Ctrl).Cells("DT_VENCIMENTO").Value
                                Cls_Cc.NR_PARCELA = Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value
                                Cls_Cc.NR_PARCELAS = Me.dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELAS").Value
                                ' Example: balance 1000, interest 10, fine 5 and discount 3 give
                                ' 1012; the convention discount is not subtracted here.
                                Cls_Cc.VL_BAIXA = Me.dgv_Titulos.Rows(Ctrl).Cells("VL_SALDO").Value + Me.dgv_Titulos.Rows(Ctrl).Cells("VL_JUROS").Value + Me.dgv_Titulos.Rows(Ctrl).Cells("VL_MULTA").Value - Me.dgv_Titulos.Rows(Ctrl).Cells("VL_DESCONTO").Value
                                Cls_Cc.VL_PARCELA = Me.dgv_Titulos.Rows(Ctrl).Cells("VL_PARCELA").Value
                                If IsNumeric(Me.txt_Centro_Custo.Text) Then
                                    Cls_Cc.COD_CENTRO_CUSTO = Me.txt_Centro_Custo.Text
                                End If
                                If IsNumeric(Me.txt_Conta_Gerencial.Text) Then
                                    Cls_Cc.COD_CONTA_GERENCIAL = Me.txt_Conta_Gerencial.Text
                                End If
                                If pnl_CentrodeCusto.Visible = True Then
                                    If IsNumeric(Me.txt_Centro_Custo.Text) Then
                                        Desdobra_Centro_Custo_Baixa_Multipla_Regime_Caixa(Cls_Cc)
                                    End If
                                End If
                            End If

                            ' percentualComissao and codigoVenda are not locals of this method;
                            ' resetting the percentage per row prevents a previous row's value
                            ' from creating a commission.
                            percentualComissao = 0
                            If IsNumeric(Me.dgv_Titulos.Rows(Ctrl).Cells("CD_NOTA_FATURAMENTO").Value) Then
                                codigoVenda = Me.dgv_Titulos.Rows(Ctrl).Cells("CD_NOTA_FATURAMENTO").Value
                                percentualComissao = _repositorioFinanceiro.ObterPercentualComissaoContasReceber(codigoVenda, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                                vendaLancamentoComissao = _financeiroRepositorio.ObterVendaLancamentoComissao(codigoVenda, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                            End If

                            ' A commission is recorded only for rows tied to a sale with a
                            ' positive commission percentage.
                            If percentualComissao > 0 Then

                                Dim _comissao As New Mivorio.Empresarial.BD.Tabelas.Finaceiro.Comissao()
                                _comissao.CodigoEmpresa = Variaveis.Codigo_Empresa
                                _comissao.CodigoFilial = Variaveis.Codigo_Filial
                                _comissao.CodigoUsuario = Variaveis.Codigo_Usuario
                                _comissao.CodigoVenda = codigoVenda
                                _comissao.CodigoLancamento = dgv_Titulos.Rows(Ctrl).Cells("CD_LANCAMENTO").Value
                                _comissao.CodigoVendedor = vendaLancamentoComissao.cdVendedor
                                _comissao.PercentualComissao = percentualComissao
                                ' The commission base is the row's balance, without interest, fine
                                ' or discount.
                                _comissao.ValorRecebimento = dgv_Titulos.Rows(Ctrl).Cells("VL_SALDO").Value
                                _comissao.CodigoCliente = dgv_Titulos.Rows(Ctrl).Cells("CD_ENTIDADE").Value
                                _comissao.DataLancamento = CDate(dgv_Titulos.Rows(Ctrl).Cells("DT_EMISSAO").Value)
                                _comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                                _comissao.DataVencimento = CDate(dgv_Titulos.Rows(Ctrl).Cells("DT_VENCIMENTO").Value)
                                _comissao.NumeroParcela = dgv_Titulos.Rows(Ctrl).Cells("NR_PARCELA").Value
                                _comissao.NumeroDocumento = dgv_Titulos.Rows(Ctrl).Cells("NR_DOCUMENTO").Value
                                _comissao.Observacao = ""

                                _repositorioFinanceiro.InserirComissao(_comissao, False)

                            End If

                        End If
                        ' Only this name is released; the recordset itself stays reachable through
                        ' Insert_TBL_Titulos_ARECEBER_Baixas_Recibo for the next row.
                        Insert_TBL_Titulos_ARECEBER_Baixas = Nothing
                    Next
                    Loading_Fim(False)
                    ' Any text collected from the gateway slip check is shown here. Only a
                    ' returned gateway message ends the run, and the advance, the success message,
                    ' receipt printing, fee accounting and Dispose below are then skipped for the
                    ' whole batch.
                    If Not String.IsNullOrEmpty(Msg_Envio_Convenio_Boleto) Then
                        MsgBox(Msg_Envio_Convenio_Boleto, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        If Falha_Convenio_Boleto Then Exit Sub
                    End If
                Case "Contas a Pagar"
                    ' The payable settlement is entirely delegated; none of the receivable steps
                    ' above run, and the fee locals stay at 0 here.
                    BaixaMultiplaContaPagar()
            End Select

            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Contas a Receber"
                    ' -----------------------------------------------------------------------------------------
                    ' Gera o Adiantamento da Baixa de Titulos 
                    ' -----------------------------------------------------------------------------------------
                    If cmb_Baixa_Adto_Cliente.SelectedIndex = 1 Then
                        Gerar_Baixa_Adiantamento()
                    End If
                Case Else
                    ' -----------------------------------------------------------------------------------------
                    ' Gera o Adiantamento da Baixa de Titulos 
                    ' -----------------------------------------------------------------------------------------
                    Gerar_Baixa_Adiantamento()
            End Select

            MsgBox("Titulos Selecionados Baixados com Sucesso.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

            ' Set after a completed batch and read only outside this method.
            frm_Principal.Tag = "1"

            ' Receipts are printed only when X_Solicita_Impressao_Recibo is set, after the success
            ' message.
            If X_Solicita_Impressao_Recibo Then
                Relatorio_Recibos()
            End If

            Select Case Me.tab_Principal.SelectedTab.Text
                Case "Contas a Receber"
                    ' Each fee entry is accounted with True, its launch code, the fixed 2 and its
                    ' branch.
                    For Each tarifa In tarifasContabilizar
                        contabilizarTarifa(True, tarifa.Key, 2, tarifa.Value)
                    Next
                    ' With no fee entries the call still runs once, with the launch code and
                    ' branch at 0.
                    If tarifasContabilizar.Count = 0 Then contabilizarTarifa(True, Codigo_Historico_Caixa, 2, Codigo_Filial)
                Case "Contas a Pagar"
                    ' Payables use False and the fixed 3, with the launch code and branch this
                    ' method left at 0.
                    contabilizarTarifa(False, Codigo_Historico_Caixa, 3, Codigo_Filial)
            End Select

            ' Closes the form after a completed run, so nothing may touch its controls after this
            ' call.
            Me.Dispose()

        Catch ex As Exception

            ' Reports the message with the method name and the stack trace after a "||||" marker;
            ' nothing is rolled back and the form stays open.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & String.Format("||||({0})", ex.StackTrace), Me.Name)

        End Try

    End Sub

End Class
