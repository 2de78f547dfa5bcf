' Saves one settlement (baixa) of a receivable, payable or transfer entry from this form. The
' first two characters of lab_Origem choose the kind: "CR", "CP" or "TF". Gravar runs four phases
' in a fixed order. First it validates fields and checks user limits, collecting problems on the
' main form's ErrorProvider and stopping at two checkpoints. Next it writes the baixa through the
' shared ADO recordset TbFinanceiroBaixaTitulos. It then triggers the dependent effects:
' commissions, credit limit, accounting, advance movements, card (TEF) receivables and cost
' splitting. Last, it reloads the saved row and resets the form. It depends on the parent form
' frm_Financeiro_Baixa_Titulos having its grid's current row on the title being settled, and on
' form-level and Variaveis state set elsewhere.
Imports System.Reflection
Imports Mivorio.Empresarial.BD.Tabelas.Finaceiro
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Servico

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando is not read anywhere in this body. All inputs come from the form's controls, from
    ''' form-level fields and from the current grid row of the parent settlement form.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ' Any exception below ends in the Catch at the bottom. That Catch cancels a pending edit
        ' on the shared recordset, shows or logs the error and closes the loading indicator.
        Try
            ' This return happens before Loading_Inicia, so it needs no matching Loading_Fim. Each
            ' early return after the next line calls Procedures.Loading_Fim(False) to close the
            ' indicator opened here.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Opens the loading indicator. The early returns below close it themselves, and the
            ' Catch closes it when an exception escapes.
            Procedures.Loading_Inicia(False)
            ' Sends a Tab keystroke so focus leaves the control being edited before Formata_Campos
            ' runs and the field texts are read.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            ' Resets this form-level flag on every save attempt, so a value left by an earlier
            ' attempt does not carry over.
            X_Nao_Valida_Cotacao = False
            ' The status text plus Application.DoEvents lets the status bar repaint while this
            ' long method runs on the UI thread. The same pair appears before each slow lookup
            ' below.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' These required-field checks do not stop the method. Provider_Erro only marks each
            ' control. The accumulated marks are evaluated together by Verifica_ErrorProvider
            ' further down.
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Conta_CTB.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Código da Conta Contábil é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Historico.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Moeda.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Código da Moeda é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' CDbl raises an exception on non-numeric text. That would skip the remaining checks
            ' and land in the Catch, so these fields are expected to hold numbers after
            ' Formata_Campos.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' A zero or negative amount is only marked here. It blocks the save later at the first
            ' ErrorProvider checkpoint.
            If CDbl(txt_VlRecebido.Text) <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "O Valor do Recebimento deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtRecebimento.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Recebimento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Unlike the required-field marks, these two checks abort at once when they fail.
            ' Verifica_Dias_Alterar_Dados is given the form and the date, and returning False
            ' stops the save. A True result from the period lookup below also stops it.
            If IsDate(txt_DtRecebimento.Text) Then
                If Procedures.Verifica_Dias_Alterar_Dados(Me, txt_DtRecebimento.Text) = False Then
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End If

            ' The company code, the branch in ed_Filial and the receipt date are passed in. When
            ' the function returns True, the save ends here without any further message from this
            ' method.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Me.ed_Filial.Text, txt_DtRecebimento.Text) Then
                Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' vlSaldoContaAdiantamento is form-level state filled elsewhere. When it is positive,
            ' the amount may not exceed it. For example, a balance of 500 with 600 typed stops the
            ' save with a message.
            If vlSaldoContaAdiantamento > 0 Then
                If Convert.ToDouble(CDec(txt_VlRecebido.Text)) > vlSaldoContaAdiantamento Then
                    MsgBox("O valor informado é maior do que o valor de adiantamento selecionado. Favor corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End If

            ' First checkpoint. If any control still carries an ErrorProvider message, the user is
            ' told, focus moves to the first marked control and the save stops.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Procedures.Loading_Fim(False)
                Exit Sub
            End If
            Dim x_Utiliza_Carteira As Boolean = False
            ' The advance-balance check applies only when the chosen bank account is flagged as an
            ' advance account. CR looks at the client advance flag and CP at the supplier advance
            ' flag. For TF, x_Utiliza_Carteira stays False.
            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                Case "CR"
                    x_Utiliza_Carteira = (Funcoes.Busca_Count("TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & " AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)") <> 0)
                Case "CP"
                    x_Utiliza_Carteira = (Funcoes.Busca_Count("TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & " AND (X_CONTA_ADIANTAMENTO = 1)") <> 0)
            End Select

            ' The balance is compared as the available advance plus this item's already-saved
            ' outflow against the net amount being settled.
            If x_Utiliza_Carteira Then
                'Início da criação da validação do saldo disponivel para e Adiantamento de Fornecedores
                Dim vl_Adto_Inferior As String = "0,00"
                Dim vl_DevolverForn_Inferior As String = "0,00"
                Dim vlSalvo As String = "0,00"


                ' vl_Adto_Inferior starts at "0,00" and is handed to Valor_Adto_Inferior before
                ' the comparison below.
                Valor_Adto_Inferior(vl_Adto_Inferior)

                ' The net settlement is received plus interest, plus fine, minus discount, plus
                ' other additions, minus other deductions. For example, 500 + 10 + 5 − 15 + 0 − 0
                ' = 500. The Double result is stored back into a String variable and read again
                ' with CDbl below.
                vl_DevolverForn_Inferior = CDbl(txt_VlRecebido.Text) + CDbl(txt_VlJuros.Text) + CDbl(txt_VlMulta.Text) - CDbl(txt_VlDesconto.Text) + CDbl(Me.txt_VlOutros_Acrescimos.Text) - CDbl(Me.txt_VlOutras_Deducoes.Text)

                ' The earlier VL_SAIDA of this same lancamento, parcel and item is added back only
                ' when all three keys are filled and btn_Novo is enabled. That way, saving an
                ' existing baixa again does not count its own earlier consumption against the
                ' balance.
                If Trim(ed_Lancamento.Text) <> "" And Trim(ed_NrParcela.Text) <> "" And Trim(ed_Item.Text) <> "" And btn_Novo.Enabled = True Then
                    vlSalvo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_SAIDA", "TBL_ENTIDADES_ADIANTAMENTOS", " CD_LCTO_CR = " & ed_Lancamento.Text & " AND NR_PARCELA = " & ed_NrParcela.Text & " AND CD_ITEM = " & ed_Item.Text, "", "")
                    If Trim(vlSalvo) = "" Then
                        vlSalvo = "0,00"
                    End If
                End If

                ' Worked example: available 400, plus previously saved 100, gives 500. A net of
                ' 550 is above that, so the user sees both figures and the save stops. A net of
                ' 500 passes.
                If CDbl(vl_Adto_Inferior) + CDbl(vlSalvo) < CDbl(vl_DevolverForn_Inferior) Then
                    MsgBox("Valor de Adiantamento é Inferior a Soma dos Valores Informados!" & vbCrLf & "Valor de Adiantamento Disponível: R$ " & Format(CDbl(vl_Adto_Inferior) + CDbl(vlSalvo), "standard") & vbCrLf & "Valor Lançado: R$ " & Format(CDbl(vl_DevolverForn_Inferior), "standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
                'Fim da criação da validação do saldo disponivel para Adiantamento de Fornecedores

            End If

            ' A receipt date before the emission date asks for confirmation instead of blocking.
            ' Answering No marks the date control with wording chosen by the origin, and that mark
            ' blocks at the next checkpoint.
            If CDate(txt_DtRecebimento.Text) < CDate(ed_DtEmissao.Text) Then
                Select Case MsgBox("A Data de Recebimento/Pagamento Informada é Anterior a Data de Emissão!" & vbCrLf & "Continuar Baixa do Título?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, My.Application.Info.Title)
                    Case vbNo
                        Select Case Mid(Me.lab_Origem.Text, 1, 2)
                            Case "CR"
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Recebimento não pode ser Anterior a Data de Emissão.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Case "CP"
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Pagamento não pode ser Anterior a Data de Emissão.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Case "TF"
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "A Data de Transferência não pode ser Anterior a Data de Emissão.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End Select
                    Case Else
                        ' Answering Yes passes an empty message for the date control, which
                        ' removes any earlier date mark so it does not block the save.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End Select
            End If

            ' A non-numeric lbl_ID means a new baixa, which may not exceed the open balance. An
            ' existing baixa is checked against the open balance plus its own previously saved
            ' payment.
            If Not IsNumeric(lbl_ID.Text) Then
                If CDbl(Me.txt_VlRecebido.Text) > CDbl(Me.ed_VlSaldo.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "O Valor do Pagamento ou Recebimento não pode ser maior que o Valor do Saldo em Aberto.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Existing baixa: the payment already stored under this CD_ID is read back from
                ' the baixa table that matches the origin.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Receb./Pagto. Anterior."
                Application.DoEvents()
                Dim vlSaldo As String = ""
                Select Case Mid(Me.lab_Origem.Text, 1, 2)
                    Case "CR"
                        vlSaldo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_PAGAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_ID = " & Me.lbl_ID.Text, "", "")
                    Case "CP"
                        vlSaldo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_PAGAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", "CD_ID = " & Me.lbl_ID.Text, "", "")
                    Case "TF"
                End Select

                ' TF has no lookup, and a missing or blank value also falls back here. In both
                ' cases vlSaldo becomes "0", so the check reduces to the open balance alone.
                If Not IsNumeric(vlSaldo) Then vlSaldo = "0"

                ' Example: open balance 300 and previously saved payment 200 allow up to 500.
                ' Typing 550 marks txt_VlRecebido.
                If CDbl(Me.txt_VlRecebido.Text) > CDbl(ed_VlSaldo.Text) + CDbl(vlSaldo) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlRecebido, "O Valor do Pagamento ou Recebimento não pode ser maior que o Valor da Parcela.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Verifica_Conta_CTB_Conta_Corrente runs before the second checkpoint, so any mark it
            ' sets also blocks the save.
            Verifica_Conta_CTB_Conta_Corrente()

            ' An accounting account is required for "other additions" and "other deductions" only
            ' when the matching amount is positive. A zero amount leaves the account optional.
            If CDbl(txt_VlOutros_Acrescimos.Text) > 0 AndAlso IsNumeric(txt_Conta_Contabil_OutrosAcrescimos.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos, "Código da Conta Contábil Outros Acréscimos é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_VlOutras_Deducoes.Text) > 0 AndAlso IsNumeric(txt_Conta_Contabil_OutrasDeducoes.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes, "Código da Conta Contábil Outras Deduções é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Second checkpoint, with the same behaviour as the first. It covers the balance,
            ' account and date marks added since then.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Procedures.Loading_Fim(False)
                Exit Sub
            End If

            'Limite de Baixa Curto Prazo

            Dim vlMaximoBaixa_Tit_CP_CR As String = ""
            ' Per-user settlement ceilings are read from TBL_USUARIOS, with separate columns for
            ' CR and CP. A ceiling of 0 or less means no limit. TF is not limited here.
            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                Case "CR"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Receber."
                    Application.DoEvents()
                    vlMaximoBaixa_Tit_CP_CR = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                    ' Example: ceiling 1000 with an amount of 1500 stops the save. With 1000 or
                    ' less, or with a ceiling of 0, the save continues.
                    If CDbl(vlMaximoBaixa_Tit_CP_CR) > 0 AndAlso CDbl(vlMaximoBaixa_Tit_CP_CR) < CDbl(txt_VlRecebido.Text) Then
                        MsgBox("Valor do Recebimento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Procedures.Loading_Fim(False)
                        Exit Sub
                    End If
                Case "CP"
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Baixa Contas a Pagar."
                    Application.DoEvents()
                    vlMaximoBaixa_Tit_CP_CR = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_BAIXA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                    If CDbl(vlMaximoBaixa_Tit_CP_CR) > 0 AndAlso CDbl(vlMaximoBaixa_Tit_CP_CR) < CDbl(txt_VlRecebido.Text) Then
                        MsgBox("Valor do Pagamento Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Procedures.Loading_Fim(False)
                        Exit Sub
                    End If
            End Select

            'Limite de Desconto

            Variaveis.X_Autorizou_Credito = False

            ' Discount limits apply only when a discount is typed. Going over a limit opens
            ' frm_Autoriza_Credito. The save continues only if that form leaves
            ' Variaveis.X_Autorizou_Credito True. The flag is reset just above, so an
            ' authorization from an earlier save does not count.
            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                Case "CR"
                    If CDbl(Me.txt_VlDesconto.Text) > 0 Then

                        Dim pr_Maximo_Desconto_Financeiro As String = ""
                        Dim vl_Desconto_Calculado As String = ""

                        ' The discount is expressed as a percentage of the received amount. For
                        ' example, a discount of 10 on a receipt of 200 gives 100 × 10 / 200 = 5.
                        vl_Desconto_Calculado = CDbl((100 * CDbl(txt_VlDesconto.Text)) / CDbl(txt_VlRecebido.Text))

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Desconto Financeiro."
                        Application.DoEvents()
                        pr_Maximo_Desconto_Financeiro = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")

                        ' A missing or non-numeric percentage limit becomes 0. That sends the flow
                        ' to the absolute-value limit in the Else branch.
                        If Not IsNumeric(pr_Maximo_Desconto_Financeiro) Then pr_Maximo_Desconto_Financeiro = 0

                        ' For CR, a positive percentage limit takes precedence. The absolute limit
                        ' VL_MAXIMO_DESCONTO_FINANCEIRO is consulted only when no percentage limit
                        ' is set. Example: limit 3 against the computed 5 asks for authorization.
                        If CDbl(pr_Maximo_Desconto_Financeiro) > 0 Then
                            If CDbl(pr_Maximo_Desconto_Financeiro) < CDbl(vl_Desconto_Calculado) Then
                                MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Variaveis.frm_Chamou = Me.Name & "_Desconto_CR"
                                ' Variaveis.frm_Chamou tells the authorization form which case
                                ' called it. CR discounts use the "_Desconto_CR" suffix and CP
                                ' discounts use "_Desconto_CP".
                                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Variaveis.X_Autorizou_Credito = False Then
                                    Procedures.Loading_Fim(False)
                                    Exit Sub
                                End If
                            End If
                        Else

                            ' Fallback for CR: the discount amount itself is compared with the
                            ' user's absolute limit. A limit of 0 means no limit.
                            Dim vl_Maximo_Desconto_Financeiro As String = ""

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Desconto Financeiro."
                            Application.DoEvents()
                            vl_Maximo_Desconto_Financeiro = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            If Not IsNumeric(vl_Maximo_Desconto_Financeiro) Then vl_Maximo_Desconto_Financeiro = 0

                            If CDbl(vl_Maximo_Desconto_Financeiro) > 0 Then
                                If CDbl(Me.txt_VlDesconto.Text) > CDbl(vl_Maximo_Desconto_Financeiro) Then
                                    MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Variaveis.frm_Chamou = Me.Name & "_Desconto_CR"
                                    Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    If Variaveis.X_Autorizou_Credito = False Then
                                        Procedures.Loading_Fim(False)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If

                    End If
                ' CP has only the absolute discount limit. The percentage limit is not consulted
                ' for payables.
                Case "CP"
                    If CDbl(Me.txt_VlDesconto.Text) > 0 Then
                        Dim vl_Maximo_Desconto_Financeiro As String = ""

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Limite Desconto Financeiro."
                        Application.DoEvents()
                        vl_Maximo_Desconto_Financeiro = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")
                        If Not IsNumeric(vl_Maximo_Desconto_Financeiro) Then vl_Maximo_Desconto_Financeiro = 0

                        If CDbl(vl_Maximo_Desconto_Financeiro) > 0 Then
                            If CDbl(Me.txt_VlDesconto.Text) > CDbl(vl_Maximo_Desconto_Financeiro) Then
                                MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Variaveis.frm_Chamou = Me.Name & "_Desconto_CP"
                                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                If Variaveis.X_Autorizou_Credito = False Then
                                    Procedures.Loading_Fim(False)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
            End Select


            'Verifica se utiliza Cheque.
            Dim x_Cheque As String

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Moeda."
            Application.DoEvents()

            ' The currency's X_CHEQUE value decides whether a CR baixa must be linked to a
            ' received cheque. The looked-up text is used as a Boolean through implicit
            ' conversion.
            x_Cheque = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CHEQUE", "TBL_FINANCEIRO_MOEDAS", "CD_MOEDA = " & txt_Moeda.Text, "", "")

            ' Vl_Cheque is form-level and cleared on every save. It is filled only when the
            ' exact-amount rule below applies.
            Vl_Cheque = String.Empty
            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                Case "CR"
                    ' Only CR enforces cheques. CP and TF skip this whole block, including the
                    ' agreement (convênio) discount fill further down.
                    If x_Cheque Then
                        If Trim(txt_NrCheque.Text) = "" Then
                            MsgBox("Para o Tipo de Moeda deve ser Cadastrado o Cheque Referente a Baixa Atual!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Variaveis.frm_Nome = Me.Name
                            ' With no cheque number typed, the received-cheques form is opened
                            ' with this form's name in Variaveis.frm_Nome. txt_NrCheque is checked
                            ' again right after that call. If it is still empty, the currency is
                            ' cleared and marked, and the save stops.
                            Procedures.Centra_Detalhamento(frm_Financeiro_Cheques_Recebidos, 0)
                            If Trim(txt_NrCheque.Text) = "" Then
                                txt_Moeda.Text = ""
                                lbl_Moeda.Text = ""
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Deve se Cadastrado o Cheque Referente a Baixa Atual.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                Procedures.Loading_Fim(False)
                                Exit Sub
                            End If
                        End If
                        If Trim(txt_NrCheque.Text) <> "" Then
                            ' OrElse keeps CDec from running on non-numeric text. The number is
                            ' rendered with InvariantCulture so the SQL literal uses a dot decimal
                            ' separator whatever the UI culture.
                            If Not IsNumeric(txt_NrCheque.Text) OrElse Funcoes.Busca_Count("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "NR_DOCUMENTO = " & CDec(txt_NrCheque.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)) <= 0 Then
                                MsgBox("Não Existe Nenhum Cheque Cadastrado com o Número Informado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Procedures.Loading_Fim(False)
                                Exit Sub
                            End If
                        End If

                        ' By this point the cheque number is filled and found. Unless
                        ' X_Permite_Baixa_Titulo_Cheque_Valor_Diferente allows it, the cheque of
                        ' this client must equal the net baixa.
                        If X_Permite_Baixa_Titulo_Cheque_Valor_Diferente = False Then
                            Vl_Cheque = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_CHEQUE", "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "NR_DOCUMENTO = " & CDec(txt_NrCheque.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND CD_CLIENTE = " & ed_Entidade.Text, "", "")
                            ' The net here is received plus interest, plus fine, minus discount.
                            ' Other additions and deductions are not included. Example: 100 + 2 +
                            ' 1 − 3 = 100 matches a cheque of 100, while a cheque of 102 stops the
                            ' save.
                            If CDbl(Vl_Cheque) <> CDbl(txt_VlRecebido.Text) + CDbl(txt_VlJuros.Text) + CDbl(txt_VlMulta.Text) - CDbl(txt_VlDesconto.Text) Then
                                MsgBox("ATENÇÃO! O CHEQUE VINCULADO NESTA BAIXA POSSUI VALOR DIFERENTE DO LANÇADO PARA BAIXA!", MsgBoxStyle.Information, My.Application.Info.Title)
                                Procedures.Loading_Fim(False)
                                Exit Sub
                            End If
                        End If
                    End If

                    'AO INSERIR VALOR DE RECEBIMENTO, O SISTEMA CRIARÁ O VALOR DE DESCONTO AUTOMÁTICO DO CONVENIO DO CLIENTE.
                    If CDbl(txt_VlRecebido.Text) > 0 Then
                        ' The agreement percentage comes from the parent grid's current row. The
                        ' discount is filled in only when the user left it at zero or below, so a
                        ' typed discount is kept.
                        If CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_PR_DESCONTO_CONVENIO_ENTIDADE").Value) > 0 Then
                            If CDbl(txt_VlDesconto.Text) <= 0 Then
                                ' Example: received 200 with an agreement of 5% gives 200 × 5 /
                                ' 100 = 10 as the discount. This fill happens after the
                                ' discount-limit and cheque-amount checks above have already run.
                                txt_VlDesconto.Text = CDbl((CDbl(txt_VlRecebido.Text) * CDbl((CDbl(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_PR_DESCONTO_CONVENIO_ENTIDADE").Value) / 100))))
                                MsgBox("TÍTULO POSSUI DESCONTO AUTOMÁTICO DE ACORDO COM O CONVÊNIO!", MsgBoxStyle.Information, My.Application.Info.Title)
                            End If
                        End If
                    End If
            End Select

            'Início - Cancela cobrança pendente no MundiPagg

            Dim parcelaParaValidacaoMundiPagg As Mivorio.Empresarial.BD.Tabelas.TituloReceberParcela = _repositorioFinanceiro.ObterParcelaTituloReceberNumeroParcela(CInt(ed_Lancamento.Text), CInt(ed_NrParcela.Text))

            ' The parcel is looked up for every origin, which needs ed_Lancamento and ed_NrParcela
            ' to be integers. The pending-charge check runs only for CR parcels whose agreement
            ' has the boleto gateway flag set. The null-conditional stops the chain when the
            ' parcel or its agreement is missing.
            If Mid(Me.lab_Origem.Text, 1, 2) = "CR" AndAlso Not IsNothing(parcelaParaValidacaoMundiPagg?.Convenio) AndAlso
               _repositorioFinanceiro.ObterConvenio(CStr(parcelaParaValidacaoMundiPagg.Convenio.Value)).BoletoMundiPagg Then

                Dim msgErroVerificacaoMundiPagg = String.Empty
                ' The integration service field is rebuilt on each such save with the current
                ' company, branch and shared repository instance.
                integracaoPagarMeServico = New Mivorio.Empresarial.Negocios.Integracoes.PagarMe.IntegracaoPagarMeServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

                ' VerificarECancelar returns a list of error texts. Each text is joined with a
                ' line break, and any text at all stops the save with a single message.
                Dim listaRetorno = integracaoPagarMeServico.VerificarECancelar(parcelaParaValidacaoMundiPagg)

                For Each erroVerificacao In listaRetorno
                    msgErroVerificacaoMundiPagg &= erroVerificacao & String.Format("{0}", vbCrLf)
                Next

                If Not String.IsNullOrEmpty(msgErroVerificacaoMundiPagg) Then
                    MsgBox(msgErroVerificacaoMundiPagg, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Procedures.Loading_Fim(False)
                    Exit Sub

                End If
            End If

            'Fim - Cancela cobrança pendente no MundiPagg

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' Validation is over. From here on, the method writes to the database, and a failure
            ' part-way through is handled only by the Catch.
            Application.DoEvents()

            Dim x_SQL As String
            ' X_Tipo holds the same two-character origin. It is passed to
            ' AtualizarCodigoHistoricoCaixa after the write.
            Dim X_Tipo As String = Mid(Me.lab_Origem.Text, 1, 2)

            ' TbFinanceiroBaixaTitulos is shared form state. It is opened only when closed, on the
            ' table that matches the origin. The CD_LANCAMENTO = 0 filter opens it for adding rows
            ' with a dynamic, pessimistic cursor without selecting existing baixas.
            With TbFinanceiroBaixaTitulos
                ' When the recordset is already open and lbl_ID is numeric, no AddNew happens. The
                ' fields below then overwrite whatever row it is positioned on, so it must already
                ' sit on the baixa being edited.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Select Case X_Tipo
                        Case "CR"
                            x_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                            Call .Open(x_SQL, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            x_SQL = String.Empty
                        Case "CP"
                            x_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = 0)"
                            Call .Open(x_SQL, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            x_SQL = String.Empty
                        Case "TF"
                            x_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TRANSFERENCIAS WHERE (CD_LANCAMENTO = 0)"
                            Call .Open(x_SQL, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            x_SQL = String.Empty
                    End Select
                End If

                'Verifica se esta incluindo um novo código de Baixa
                If Not IsNumeric(lbl_ID.Text) Then
                    '*** Insere Registro em Branco
                    Call .AddNew()

                    ' Creator and data-origin are set only on a new row. Editing an existing baixa
                    ' keeps its original values for these two fields.
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0

                    Select Case Mid(Me.lab_Origem.Text, 1, 2)
                        Case "CR"
                            ' A new baixa gets its item number from Busca_MaxItem over the
                            ' lancamento and parcel of the parent grid's current row. The result
                            ' is written to ed_Item before CD_ITEM is assigned below. TF does not
                            ' compute an item here.
                            ed_Item.Text = CStr(Funcoes.Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS",
                                                                      CStr("CD_LANCAMENTO = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value &
                                                                           " AND NR_PARCELA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value)))
                        Case "CP"
                            ed_Item.Text = CStr(Funcoes.Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS",
                                                                      CStr("CD_LANCAMENTO = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value &
                                                                           " AND NR_PARCELA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value)))
                    End Select
                End If

                ' These fields are written for both new and edited rows. Amounts go through CDbl,
                ' so a blank or non-numeric amount field raises an exception and reaches the
                ' Catch.
                .Fields("CD_LANCAMENTO").Value = Me.ed_Lancamento.Text
                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                .Fields("CD_MOEDA").Value = txt_Moeda.Text
                .Fields("DT_PAGAMENTO").Value = txt_DtRecebimento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                .Fields("CD_HISTORICO").Value = txt_Historico.Text
                .Fields("NR_PARCELA").Value = Me.ed_NrParcela.Text
                .Fields("VL_JURO").Value = CDbl(txt_VlJuros.Text)
                .Fields("VL_MULTA").Value = CDbl(txt_VlMulta.Text)
                .Fields("VL_PAGAMENTO").Value = CDbl(txt_VlRecebido.Text)
                .Fields("VL_VARIACAO").Value = CDbl(txt_VlVariacao.Text)
                .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                ' The update timestamp comes from the database server through
                ' Busca_DataHora_Servidor, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                'Verifica se o Caixa Foi Informado.
                If IsNumeric(txtCaixa.Text) Then
                    .Fields("CD_CAIXA").Value = CDbl(txtCaixa.Text)
                Else
                    .Fields("CD_CAIXA").Value = DBNull.Value
                End If

                'Verifica se a Tabela Contábil Foi Informada.
                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                'Verifica se o Conta Foi Informada.
                If IsNumeric(txt_Conta_CTB.Text) Then
                    .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_CTB.Text
                Else
                    .Fields("CD_CONTA_CONTABIL").Value = DBNull.Value
                End If

                'Verifica se o Numero do Cheque Foi Informado.
                If IsNumeric(txt_NrCheque.Text) Then
                    .Fields("NR_CHEQUE").Value = txt_NrCheque.Text
                Else
                    .Fields("NR_CHEQUE").Value = DBNull.Value
                End If

                ' CR and CP store other additions and deductions in differently suffixed columns.
                ' A non-numeric account is written as a database null.
                Select Case Mid(Me.lab_Origem.Text, 1, 2)
                    Case "CR"
                        .Fields("VL_OUTROS_ACRESCIMOS_CR").Value = CDbl(Me.txt_VlOutros_Acrescimos.Text)
                        If IsNumeric(Me.txt_Conta_Contabil_OutrosAcrescimos.Text) Then
                            .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value = Me.txt_Conta_Contabil_OutrosAcrescimos.Text
                        Else
                            .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR").Value = Convert.DBNull
                        End If
                        If IsNumeric(Me.txt_Conta_Contabil_OutrasDeducoes.Text) Then
                            .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value = Me.txt_Conta_Contabil_OutrasDeducoes.Text
                        Else
                            .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR").Value = Convert.DBNull
                        End If
                        .Fields("VL_OUTRAS_DEDUCOES_CR").Value = CDbl(Me.txt_VlOutras_Deducoes.Text)

                    Case "CP"
                        .Fields("VL_OUTROS_ACRESCIMOS_CP").Value = CDbl(Me.txt_VlOutros_Acrescimos.Text)
                        If IsNumeric(Me.txt_Conta_Contabil_OutrosAcrescimos.Text) Then
                            .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value = Me.txt_Conta_Contabil_OutrosAcrescimos.Text
                        Else
                            .Fields("CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP").Value = Convert.DBNull
                        End If
                        If IsNumeric(Me.txt_Conta_Contabil_OutrasDeducoes.Text) Then
                            .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value = Me.txt_Conta_Contabil_OutrasDeducoes.Text
                        Else
                            .Fields("CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP").Value = Convert.DBNull
                        End If
                        .Fields("VL_OUTRAS_DEDUCOES_CP").Value = CDbl(Me.txt_VlOutras_Deducoes.Text)
                End Select

                If Trim(Me.txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = Me.txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = Convert.DBNull
                End If

                ' Payment form and cheque-issuer data are written only for CR and CP.
                ' Cd_Lancamento_Cheque is form-level state filled outside this method.
                Select Case Mid(lab_Origem.Text, 1, 2)
                    Case "CR", "CP"
                        If IsNumeric(txt_FrPagto.Text) Then
                            .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                        Else
                            .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                        End If

                        If IsNumeric(txt_Entidade_Cheque.Text) Then
                            .Fields("CD_ENTIDADE_CHEQUE").Value = txt_Entidade_Cheque.Text
                        Else
                            .Fields("CD_ENTIDADE_CHEQUE").Value = DBNull.Value
                        End If

                        If IsNumeric(txt_Nr_Bacen_Cheque.Text) Then
                            .Fields("CD_BACEN_CHEQUE").Value = txt_Nr_Bacen_Cheque.Text
                        Else
                            .Fields("CD_BACEN_CHEQUE").Value = DBNull.Value
                        End If
                        If IsNumeric(Cd_Lancamento_Cheque) Then
                            .Fields("CD_LANCAMENTO_CHEQUE").Value = Cd_Lancamento_Cheque
                        Else
                            .Fields("CD_LANCAMENTO_CHEQUE").Value = DBNull.Value
                        End If
                End Select

                ' X_Gravou is set before Update. It stays True even if Update then fails and the
                ' Catch runs.
                X_Gravou = True

                ' RetornarProjecoes is called before Update. A positive result names the
                ' projection entry whose parcel is updated after the row is saved.
                cdProjecao = RetornarProjecoes()

                ' After Update the recordset holds the saved row. Later steps read its CD_ID,
                ' DT_PAGAMENTO and VL_PAGAMENTO from it.
                Call .Update()

                If cdProjecao > 0 Then
                    Dim dataPagamento = CDate(.Fields("DT_PAGAMENTO").Value)
                    ' Commas are replaced by dots so the amount works as a SQL numeric literal.
                    ' The projection parcel matched is the same NR_PARCELA as this baixa.
                    Dim valorPago = .Fields("VL_PAGAMENTO").Value.ToString.Replace(",", ".")
                    Dim updateProjecao = $"UPDATE TBL_FINANCEIRO_PROJECOES_PARCELAS SET DT_PAGAMENTO = {Funcoes.FormatStandardDateTime(dataPagamento)}, VL_PAGAMENTO = {valorPago} WHERE CD_LANCAMENTO = {cdProjecao} And NR_PARCELA = {.Fields("NR_PARCELA").Value}"
                    ConexaoBd.CnBanco.Execute(updateProjecao)
                End If

                'Atualiza Codigo do Usuário que Liberou o Crédito Bloqueado
                If Variaveis.X_Autorizou_Credito Then
                    ' The authorizing user's code is taken from Me.Tag, and only when it is
                    ' numeric. It is stamped on the just-saved baixa identified by its CD_ID.
                    If IsNumeric(Me.Tag) Then
                        frm_Principal.st_Status.Text = "Aguarde.. Atualizando Usuário que Autorizou Desconto."
                        Application.DoEvents()
                        Select Case Mid(lab_Origem.Text, 1, 2)
                            Case "CR"
                                ' This depends on the recordset exposing the saved CD_ID after
                                ' Update, which is also the key used at the end to fill lbl_ID.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET CD_USUARIO_AUTORIZOU = " & Me.Tag & " WHERE CD_ID = " & TbFinanceiroBaixaTitulos.Fields("CD_ID").Value)
                            Case "CP"
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS SET CD_USUARIO_AUTORIZOU = " & Me.Tag & " WHERE CD_ID = " & TbFinanceiroBaixaTitulos.Fields("CD_ID").Value)
                        End Select
                    End If
                End If

                If Mid(Me.lab_Origem.Text, 1, 2) = "CR" Then
                    If X_Gerou_Remessa Then
                        ' For a CR title that already had a bank remittance (X_Gerou_Remessa),
                        ' only a Yes answer flags the baixa to generate a settlement occurrence.
                        ' No and Cancel leave the flags unchanged.
                        If MsgBox("Título com Remessa Gerada, Gerar Ocorrência de Baixa?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS SET X_GERAR_OCORRENCIA_BAIXA = 1, X_GEROU_REMESSA_OCORRENCIA_BAIXAS = 0 WHERE CD_ID = " & TbFinanceiroBaixaTitulos.Fields("CD_ID").Value)
                        End If
                    End If
                End If

                ' Runs for every origin with the current user and X_Tipo, inside the With, while
                ' the shared recordset is still on the saved row.
                AtualizarCodigoHistoricoCaixa(Variaveis.Codigo_Usuario, X_Tipo)
            End With

            'ESTE PEDAÇO DE CÓDIGO DEVE FICAR AQUI
            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                ' The CR commission handling takes exactly one of three paths, separated by Exit
                ' Select. An existing search result alters commissions; a numeric invoice on the
                ' grid row inserts one commission; otherwise the grouped entries of this
                ' lancamento are distributed.
                Case "CR"

                    'Start comissões

                    If comissaoPesquisa IsNot Nothing Then
                        ' comissaoPesquisa is form-level state. Each stored commission is
                        ' rewritten with the current received amount and dates, while its other
                        ' identifying data is copied from the stored item.
                        For Each itemComissao In comissaoPesquisa
                            Dim comissao = New Comissao
                            comissao.CodigoEmpresa = itemComissao.CodigoEmpresa
                            comissao.CodigoFilial = itemComissao.CodigoFilial
                            comissao.CodigoUsuario = itemComissao.CodigoUsuario
                            comissao.CodigoVenda = itemComissao.CodigoVenda
                            comissao.CodigoLancamento = itemComissao.CodigoLancamento
                            comissao.CodigoVendedor = itemComissao.CodigoVendedor
                            comissao.PercentualComissao = itemComissao.PercentualComissao
                            ' Every altered commission receives the whole typed received amount.
                            ' The amount is not split across items.
                            comissao.ValorRecebimento = CDec(txt_VlRecebido.Text)
                            comissao.CodigoCliente = itemComissao.CodigoCliente
                            comissao.DataLancamento = CDate(ed_DtEmissao.Text)
                            comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                            comissao.DataVencimento = CDate(ed_DtVencimento.Text)
                            comissao.NumeroParcela = itemComissao.NumeroParcela
                            comissao.NumeroDocumento = itemComissao.NumeroDocumento
                            comissao.Observacao = "Lançamento de comissão agrupada - Alteração "

                            ' AlterarComissao is given the stored item's Codigo, so it updates
                            ' that record rather than inserting a new one.
                            _repositorioFinanceiro.AlterarComissao(comissao, False, itemComissao.Codigo)
                        Next

                        ' Leaves the CR case here, so neither the invoice path nor the grouped
                        ' path runs after an alteration.
                        Exit Select

                    End If


                    If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value) Then

                        ' codigoVenda, percentualComissao and cdVendedorComisionado are form-level
                        ' fields. They keep their values after this method and are also read by
                        ' the CP branch.
                        codigoVenda = CInt(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value)
                        percentualComissao = _repositorioFinanceiro.ObterPercentualComissaoContasReceber(codigoVenda, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)


                        Dim cdVendedor As String = Funcoes.retornarValorConsulta(Of String)($"SELECT CD_VENDEDOR FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {codigoVenda}", Nothing, False)
                        ' A non-numeric or missing seller code becomes 0.
                        cdVendedorComisionado = IIf(IsNumeric(cdVendedor), cdVendedor, 0)

                        ' A commission is inserted only when the sale has a positive commission
                        ' percentage. Either way, the Exit Select below skips the grouped
                        ' distribution.
                        If percentualComissao > 0 Then

                            Dim comissao = New Comissao
                            comissao.CodigoEmpresa = Variaveis.Codigo_Empresa
                            comissao.CodigoFilial = Variaveis.Codigo_Filial
                            comissao.CodigoUsuario = Variaveis.Codigo_Usuario
                            comissao.CodigoVenda = codigoVenda
                            comissao.CodigoLancamento = CInt(ed_Lancamento.Text)
                            comissao.CodigoVendedor = cdVendedorComisionado
                            comissao.PercentualComissao = percentualComissao
                            comissao.ValorRecebimento = CDec(txt_VlRecebido.Text)
                            comissao.CodigoCliente = CInt(ed_Entidade.Text)
                            comissao.DataLancamento = CDate(ed_DtEmissao.Text)
                            comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                            comissao.DataVencimento = CDate(ed_DtVencimento.Text)
                            comissao.NumeroParcela = CInt(ed_NrParcela.Text)
                            comissao.NumeroDocumento = ed_Documento.Text
                            comissao.Observacao = "Lançamento de comissão agrupada"
                            _repositorioFinanceiro.InserirComissao(comissao, False)
                        End If


                        Exit Select

                    End If


                    ' Grouped path: the title's lancamento is split into the sales that make it
                    ' up. The received amount in vlRecebido is then spent across their parcels in
                    ' order.
                    Dim lancamentosAgrupados As List(Of Mivorio.Empresarial.BD.Tabelas.TituloReceber) = _repositorioFinanceiro.ObterVendasLancamentosAgrupados(CInt(ed_Lancamento.Text), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                    Dim vlRecebido As Decimal = CDec(txt_VlRecebido.Text)

                    If lancamentosAgrupados.Count > 0 Then
                        For Each item In lancamentosAgrupados
                            ' Once vlRecebido reaches 0, the remaining sales in the list insert
                            ' nothing.
                            If vlRecebido > 0 Then
                                ' A sale without an invoice code gets percentage 0 and an empty
                                ' parcel list, so it falls to the Else branch further down.
                                percentualComissao = If(item.CodigoNotaFaturamento.HasValue, _repositorioFinanceiro.ObterPercentualComissaoContasReceber(item.CodigoNotaFaturamento.Value, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial), 0)
                                Dim ParcelasVenda As List(Of Mivorio.Empresarial.Dominio.Entidades.FinanceiroTitulosAReceberParcelas) = If(item.CodigoNotaFaturamento.HasValue, _repositorioFinanceiro.ObterParcelasVendasLancamentosAgrupados(CInt(ed_Lancamento.Text), item.CodigoNotaFaturamento.Value), New List(Of Mivorio.Empresarial.Dominio.Entidades.FinanceiroTitulosAReceberParcelas))
                                Dim vlComissao As Double
                                Dim cdVendedor As String = Funcoes.retornarValorConsulta(Of String)($"SELECT CD_VENDEDOR FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {item.CodigoNotaFaturamento}", Nothing, False)
                                cdVendedorComisionado = IIf(IsNumeric(cdVendedor), cdVendedor, 0)

                                If ParcelasVenda.Count > 0 Then
                                    For Each itemParcela In ParcelasVenda
                                        If percentualComissao > 0 AndAlso vlRecebido > 0 Then
                                            ' ObterValorComissao returns an amount that is
                                            ' subtracted from the parcel balance. The remainder is
                                            ' the part of that parcel still open to receive
                                            ' commission.
                                            vlComissao = _repositorioFinanceiro.ObterValorComissao(item.CodigoNotaFaturamento, CInt(ed_Lancamento.Text), itemParcela.nrParcela, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                                            ' If the parcel's open part covers what is left, all
                                            ' of it is recorded and vlRecebido drops to 0.
                                            ' Example: balance 500 and commission 50 give 450,
                                            ' which covers 300, so 300 is recorded and 0 remains.
                                            If Convert.ToDouble(itemParcela.vlSaldo) - vlComissao >= Convert.ToDouble(vlRecebido) Then
                                                Dim comissao = New Comissao
                                                comissao.CodigoEmpresa = Variaveis.Codigo_Empresa
                                                comissao.CodigoFilial = Variaveis.Codigo_Filial
                                                comissao.CodigoUsuario = Variaveis.Codigo_Usuario
                                                comissao.CodigoVenda = item.CodigoNotaFaturamento
                                                comissao.CodigoLancamento = CInt(ed_Lancamento.Text)
                                                comissao.CodigoVendedor = cdVendedorComisionado
                                                comissao.PercentualComissao = percentualComissao
                                                comissao.ValorRecebimento = vlRecebido
                                                vlRecebido = 0
                                                comissao.CodigoCliente = CInt(ed_Entidade.Text)
                                                comissao.DataLancamento = CDate(ed_DtEmissao.Text)
                                                comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                                                comissao.DataVencimento = CDate(ed_DtVencimento.Text)
                                                comissao.NumeroParcela = CInt(ed_NrParcela.Text)
                                                comissao.NumeroDocumento = ed_Documento.Text
                                                comissao.Observacao = "Lançamento de comissão agrupada - (Baixa Parcial)"
                                                _repositorioFinanceiro.InserirComissao(comissao, False)

                                            ElseIf Convert.ToDouble(itemParcela.vlSaldo) - vlComissao > 0 Then
                                                ' Otherwise only the parcel's positive open part is
                                                ' recorded and taken off vlRecebido. Example:
                                                ' balance 200 and commission 20 give 180 recorded,
                                                ' leaving 120 of 300 for the next parcel. A zero or
                                                ' negative open part records nothing.
                                                Dim comissao = New Comissao
                                                comissao.CodigoEmpresa = Variaveis.Codigo_Empresa
                                                comissao.CodigoFilial = Variaveis.Codigo_Filial
                                                comissao.CodigoUsuario = Variaveis.Codigo_Usuario
                                                comissao.CodigoVenda = item.CodigoNotaFaturamento
                                                comissao.CodigoLancamento = CInt(ed_Lancamento.Text)
                                                comissao.CodigoVendedor = cdVendedorComisionado
                                                comissao.PercentualComissao = percentualComissao
                                                comissao.ValorRecebimento = Convert.ToDouble(itemParcela.vlSaldo) - vlComissao
                                                vlRecebido -= Convert.ToDouble(itemParcela.vlSaldo) - vlComissao
                                                comissao.CodigoCliente = CInt(ed_Entidade.Text)
                                                comissao.DataLancamento = CDate(ed_DtEmissao.Text)
                                                comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                                                comissao.DataVencimento = CDate(ed_DtVencimento.Text)
                                                comissao.NumeroParcela = CInt(ed_NrParcela.Text)
                                                comissao.NumeroDocumento = ed_Documento.Text
                                                comissao.Observacao = "Lançamento de comissão agrupada "
                                                _repositorioFinanceiro.InserirComissao(comissao, False)
                                            End If
                                        End If
                                    Next
                                Else
                                    ' A sale with no parcels records all of the remaining
                                    ' vlRecebido in one commission. This branch does not look at
                                    ' percentualComissao.
                                    Dim comissao = New Comissao
                                    comissao.CodigoEmpresa = Variaveis.Codigo_Empresa
                                    comissao.CodigoFilial = Variaveis.Codigo_Filial
                                    comissao.CodigoUsuario = Variaveis.Codigo_Usuario
                                    comissao.CodigoVenda = item.CodigoNotaFaturamento.GetValueOrDefault()
                                    comissao.CodigoLancamento = CInt(ed_Lancamento.Text)
                                    comissao.CodigoVendedor = cdVendedorComisionado
                                    comissao.PercentualComissao = percentualComissao
                                    comissao.ValorRecebimento = vlRecebido
                                    comissao.CodigoCliente = CInt(ed_Entidade.Text)
                                    comissao.DataLancamento = CDate(ed_DtEmissao.Text)
                                    comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                                    comissao.DataVencimento = CDate(ed_DtVencimento.Text)
                                    comissao.NumeroParcela = CInt(ed_NrParcela.Text)
                                    comissao.NumeroDocumento = ed_Documento.Text
                                    comissao.Observacao = "Lançamento de comissão agrupada"
                                    _repositorioFinanceiro.InserirComissao(comissao, False)
                                End If
                            End If
                        Next
                    End If
                    'End comissões

                Case "CP"
                    ' CP path: when the payable comes from an issued note, that note's imported
                    ' invoice becomes codigoVenda, and its payable-side commission percentage is
                    ' loaded. Without a numeric note, codigoVenda and percentualComissao keep the
                    ' values the form fields already hold.
                    If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_NOTA_EMITIDA_CP").Value) Then
                        codigoDevolucao = CInt(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_NOTA_EMITIDA_CP").Value)

                        ' The lookup is filtered by note, company and branch. An empty result
                        ' leaves codigoVenda unchanged.
                        Dim cdNotaFaturamentoOriginal = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_NOTA_FATURAMENTO_IMPORTADA", "TBL_NOTAS_EMITIDAS",
                                                                       CStr(" CD_NOTA = " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_NOTA_EMITIDA_CP").Value &
                                                                             " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa &
                                                                             " AND CD_FILIAL = " & Variaveis.Codigo_Filial), "", "")

                        If Not String.IsNullOrEmpty(cdNotaFaturamentoOriginal) Then
                            codigoVenda = CInt(cdNotaFaturamentoOriginal)
                            percentualComissao = _repositorioFinanceiro.ObterPercentualComissaoContasPagar(codigoVenda, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                        End If

                    End If

                    ' The seller is looked up for whatever codigoVenda currently holds. As on the
                    ' CR side, a non-numeric result becomes 0.
                    Dim cdVendedor As String = Funcoes.retornarValorConsulta(Of String)($"SELECT CD_VENDEDOR FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {codigoVenda}", Nothing, False)
                    cdVendedorComisionado = IIf(IsNumeric(cdVendedor), cdVendedor, 0)

                    If percentualComissao > 0 Then
                        Dim comissao = New Comissao
                        comissao.CodigoEmpresa = Variaveis.Codigo_Empresa
                        comissao.CodigoFilial = Variaveis.Codigo_Filial
                        comissao.CodigoUsuario = Variaveis.Codigo_Usuario
                        comissao.CodigoVenda = codigoVenda
                        comissao.CodigoLancamento = CInt(ed_Lancamento.Text)
                        comissao.CodigoVendedor = cdVendedorComisionado
                        comissao.PercentualComissao = percentualComissao
                        ' The paid amount is negated, so the return entry reduces the seller's
                        ' commission base. For example, a payment of 150 is recorded as −150.
                        comissao.ValorRecebimento = CDec(txt_VlRecebido.Text) * -1
                        comissao.CodigoCliente = CInt(ed_Entidade.Text)
                        comissao.DataLancamento = CDate(ed_DtEmissao.Text)
                        comissao.DataBaixa = CDate(txt_DtRecebimento.Text)
                        comissao.DataVencimento = CDate(ed_DtVencimento.Text)
                        comissao.NumeroParcela = CInt(ed_NrParcela.Text)
                        comissao.NumeroDocumento = ed_Documento.Text
                        comissao.Observacao = $" Devolução da venda {codigoVenda} - Lançamento de devolução {codigoDevolucao}"
                        _repositorioFinanceiro.InserirComissao(comissao, False)
                    End If
            End Select
            'FIM

            frm_Financeiro_Baixa_Titulos.Tag = ""
            ' The parent form's Tag is cleared just above, and the status shows success before the
            ' saved row is reloaded.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For a new baixa, the identity produced by Update is copied into lbl_ID. Either way,
            ' ed_Item goes into Variaveis.Codigo_Pesquisado, and Localizar reloads the saved
            ' record.
            If Not IsNumeric(Me.lbl_ID.Text) Then

                Select Case Mid(lab_Origem.Text, 1, 2)
                    Case "CR"
                        Me.lbl_ID.Text = TbFinanceiroBaixaTitulos.Fields("CD_ID").Value
                    Case "CP"
                        Me.lbl_ID.Text = TbFinanceiroBaixaTitulos.Fields("CD_ID").Value
                End Select

                ' CLng needs ed_Item to hold a whole number here. A new row got one from
                ' Busca_MaxItem above.
                Variaveis.Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            Else
                Variaveis.Codigo_Pesquisado = CLng(ed_Item.Text)
                Localizar()
            End If

            Select Case Mid(lab_Origem.Text, 1, 2)
                Case "CR"
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                    Application.DoEvents()
                    ' The stored procedure receives lancamento, a fixed 3, item, parcel, user and
                    ' entity. All values are spliced into the command text, so they must already
                    ' be numeric.
                    ConexaoBd.CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & ed_Lancamento.Text & ", " & 3 & ", " & ed_Item.Text & ", " & ed_NrParcela.Text & ", " & Variaveis.Codigo_Usuario & ", " & ed_Entidade.Text)
            End Select

            ' Accounting runs only when Variaveis.X_Contabilizar is set. ProcessarLancamento
            ' returning False skips both the exchange-variation entry and the item-based service.
            If Variaveis.X_Contabilizar = True Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamentos Contabeis."
                Application.DoEvents()
                Dim x_Chamou As String = Mid(lab_Origem.Text, 1, 2)
                Select Case x_Chamou
                    Case "CR"

                        ' A receivable with no invoice on the grid row is posted with BaixaTitulos
                        ' and the title's lancamento. One with an invoice is posted with
                        ' NotaFaturamentoCostumizada and the invoice code.
                        If IsDBNull(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value) Then
                            ' The Contabilizacao constructor takes lancamento, parcel and item in
                            ' that order. The item-based service below takes lancamento, item and
                            ' parcel.
                            Dim CTB_BAIXA_TITULOS As jalneMex.Contabilizacao.Contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTitulos, Funcoes.ToInteger(ed_Lancamento.Text, 0), Funcoes.ToInteger(ed_NrParcela.Text, 0), Funcoes.ToInteger(ed_Item.Text, 0))

                            If CTB_BAIXA_TITULOS.ProcessarLancamento() Then
                                ' When posting was done by the procedure path, an extra
                                ' exchange-variation entry is made only if the baixa rate differs
                                ' from the title rate and the title rate is positive. Otherwise
                                ' the item-based service posts the baixa.
                                If CTB_BAIXA_TITULOS.IsContabilizouProcedure Then
                                    ' Here the two rate texts are compared directly. The CP branch
                                    ' compares them as numbers.
                                    If txt_VlCotacao.Text <> ed_VlCotacao.Text Then
                                        If CDbl(ed_VlCotacao.Text) > 0 Then
                                            Call GerarLctVariacaoCotacao(jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTitulos)
                                        End If
                                    End If
                                Else
                                    Dim contabilizadorTitulo As New Mivorio.Empresarial.Negocios.Financeiro.ContabilizacaoBaixaTituloPorItensServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Mivorio.Empresarial.Entities.Financeiro.Enumeradores.OrigemContabilizacao.BaixaTitulos, Funcoes.ToInteger(ed_Lancamento.Text, 0), Funcoes.ToInteger(ed_Item.Text, 0), Funcoes.ToInteger(ed_NrParcela.Text, 0), Mivorio.Empresarial.Negocios.Financeiro.LancamentoSaidaOrigem.NotaFaturamento, Nothing, 0)
                                    contabilizadorTitulo.Contabilizar()
                                End If
                            End If
                        Else
                            ' The invoice code from the grid row drives the procedure path. The
                            ' item-based fallback below still receives ed_Lancamento.
                            Dim codigoNotaFaturamento As Integer = CInt(frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_NOTA_FATURAMENTO").Value)
                            Dim CTBTITULO As jalneMex.Contabilizacao.Contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.NotaFaturamentoCostumizada, codigoNotaFaturamento, Funcoes.ToInteger(ed_NrParcela.Text, 0), Funcoes.ToInteger(ed_Item.Text, 0))
                            ' The library's shared connection is set after the object is built and
                            ' before ProcessarLancamento runs.
                            jalneMex.Variaveis.CnBanco = ConexaoBd.CnBanco

                            If CTBTITULO.ProcessarLancamento = True Then
                                If CTBTITULO.IsContabilizouProcedure Then
                                    If txt_VlCotacao.Text <> ed_VlCotacao.Text Then
                                        If CDbl(ed_VlCotacao.Text) > 0 Then
                                            Call GerarLctVariacaoCotacao(jalneMex.Contabilizacao.OrigemContabilizacao.NotaFaturamentoCostumizada)
                                        End If
                                    End If
                                Else
                                    Dim contabilizadorTitulo As New Mivorio.Empresarial.Negocios.Financeiro.ContabilizacaoBaixaTituloPorItensServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Mivorio.Empresarial.Entities.Financeiro.Enumeradores.OrigemContabilizacao.NotaFaturamentoCostumizada, Funcoes.ToInteger(ed_Lancamento.Text, 0), Funcoes.ToInteger(ed_Item.Text, 0), Funcoes.ToInteger(ed_NrParcela.Text, 0), Mivorio.Empresarial.Negocios.Financeiro.LancamentoSaidaOrigem.NotaFaturamento, Nothing, 0)
                                    contabilizadorTitulo.Contabilizar()
                                End If
                            End If
                        End If

                    Case "CP"
                        ' Payables always use the BaixaTitulosAPagar origin with the same rate and
                        ' fallback rules as receivables.
                        Dim CTBTITULO As jalneMex.Contabilizacao.Contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTitulosAPagar, Funcoes.ToInteger(ed_Lancamento.Text, 0), Funcoes.ToInteger(ed_NrParcela.Text, 0), Funcoes.ToInteger(ed_Item.Text, 0))

                        If CTBTITULO.ProcessarLancamento Then
                            If CTBTITULO.IsContabilizouProcedure Then
                                If CDbl(txt_VlCotacao.Text) <> CDbl(ed_VlCotacao.Text) Then
                                    If CDbl(ed_VlCotacao.Text) > 0 Then
                                        GerarLctVariacaoCotacao(jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTitulosAPagar)
                                    End If
                                End If
                            Else
                                Dim contabilizadorTitulo As New Mivorio.Empresarial.Negocios.Financeiro.ContabilizacaoBaixaTituloPorItensServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Mivorio.Empresarial.Entities.Financeiro.Enumeradores.OrigemContabilizacao.BaixaTitulosAPagar, Funcoes.ToInteger(ed_Lancamento.Text, 0), Funcoes.ToInteger(ed_Item.Text, 0), Funcoes.ToInteger(ed_NrParcela.Text, 0), Mivorio.Empresarial.Negocios.Financeiro.LancamentoSaidaOrigem.NotaFaturamento, Nothing, 0)
                                contabilizadorTitulo.Contabilizar()
                            End If
                        End If
                End Select
            End If

            ' Advance movements: CP records an incoming supplier-advance amount, and CR records an
            ' outgoing client-advance amount. Each first deletes any row for this lancamento,
            ' parcel and item, so saving again replaces the row rather than duplicating it.
            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                Case "CP"
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se a Conta Corrente informada gera movimento de adiantamento."
                    Application.DoEvents()
                    Dim x_Check_Fornec As Boolean = False
                    ' With a blank account, the flag stays False and no advance is generated.
                    ' CBool converts the looked-up text directly.
                    If Trim(Me.txt_Conta_Corrente.Text) <> "" Then
                        x_Check_Fornec = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTA_ADIANTAMENTO", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Me.txt_Conta_Corrente.Text, "", ""))
                    End If
                    If x_Check_Fornec = True Then
                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao fornecedor informado."
                        Application.DoEvents()

                        ' Only rows marked as supplier advances are removed, so client-advance
                        ' rows with the same keys are left alone.
                        Dim insertAdtoFornecedor = "DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_LCTO_CP = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ") AND (CD_ITEM = " & ed_Item.Text & ") AND (X_ADTO_FORNECEDOR = 1)"
                        ConexaoBd.CnBanco.Execute(insertAdtoFornecedor)

                        ' VL_ENTRADA is received − discount + other additions − other deductions +
                        ' interest + fine. For example, 500 − 20 + 0 − 0 + 10 + 5 = 495, written
                        ' with a dot decimal. The date is sent as yyyy/MM/dd with CONVERT style
                        ' 102. Single quotes in the document number are doubled for the SQL
                        ' literal.
                        insertAdtoFornecedor = "INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                               "    CD_ENTIDADE, " &
                                               "    CD_ITEM, " &
                                               "    NR_PARCELA, " &
                                               "    CD_CONTA_CORRENTE_ENTRADA, " &
                                               "    CD_EMPRESA, " &
                                               "    CD_FILIAL, " &
                                               "    VL_ENTRADA, " &
                                               "    DT_LANCAMENTO, " &
                                               "    CD_LCTO_CP, " &
                                               "    DS_REFERENTE, " &
                                               "    X_ADTO_FORNECEDOR)" &
                                               "VALUES " &
                                               "                                    (" & ed_Entidade.Text &
                                               ", " & ed_Item.Text &
                                               "," & ed_NrParcela.Text &
                                               "," & txt_Conta_Corrente.Text &
                                               ", " & Variaveis.Codigo_Empresa &
                                               ", " & Variaveis.Codigo_Filial &
                                               ", " & Replace(CStr(CDbl(txt_VlRecebido.Text) - CDbl(txt_VlDesconto.Text) + CDbl(Me.txt_VlOutros_Acrescimos.Text) - CDbl(Me.txt_VlOutras_Deducoes.Text) + CDbl(txt_VlJuros.Text) + CDbl(txt_VlMulta.Text)), ",", ".") &
                                               ", CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "',102), " & ed_Lancamento.Text & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)"
                        ConexaoBd.CnBanco.Execute(insertAdtoFornecedor)

                    End If
                Case "CR"
                    ' For CR, the client-advance row is deleted unconditionally. A baixa whose
                    ' account is no longer an advance account therefore leaves no advance row
                    ' behind.
                    Procedures.Deleta_Dados("DBO.TBL_ENTIDADES_ADIANTAMENTOS", "(CD_LCTO_CR = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ") AND (CD_ITEM = " & ed_Item.Text & ") AND (X_ADTO_CLIENTE = 1)")
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se a Conta Corrente informada gera movimento de adiantamento."
                    Application.DoEvents()
                    Dim x_GeraMovimento As Boolean = False
                    If Trim(Me.txt_Conta_Corrente.Text) <> "" Then
                        x_GeraMovimento = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTA_ADIANTAMENTO_CLIENTE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & Me.txt_Conta_Corrente.Text, "", ""))
                    End If
                    ' The delete is repeated and then the row is inserted. Both the entry and exit
                    ' account columns receive the same bank account.
                    If x_GeraMovimento = True Then
                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                        Application.DoEvents()

                        Dim insertAdtoCliente = "DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_LCTO_CR = " & ed_Lancamento.Text & ") AND (NR_PARCELA = " & ed_NrParcela.Text & ") AND (CD_ITEM = " & ed_Item.Text & ") AND (X_ADTO_CLIENTE = 1)"
                        ConexaoBd.CnBanco.Execute(insertAdtoCliente)

                        ' VL_SAIDA uses the same net as the supplier case, with the terms in a
                        ' different order. For example, 300 + 5 + 10 − 15 + 0 − 0 = 300.
                        insertAdtoCliente = "INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                            "    CD_ENTIDADE, " &
                                            "    CD_ITEM, " &
                                            "    NR_PARCELA, " &
                                            "    CD_CONTA_CORRENTE_ENTRADA, " &
                                            "    CD_CONTA_CORRENTE_SAIDA, " &
                                            "    CD_EMPRESA, " &
                                            "    CD_FILIAL, " &
                                            "    VL_SAIDA, " &
                                            "    DT_LANCAMENTO, " &
                                            "    CD_LCTO_CR, " &
                                            "    DS_REFERENTE, " &
                                            "    X_ADTO_CLIENTE)" &
                                            "VALUES " &
                                            "                                    (" & ed_Entidade.Text &
                                            ", " & ed_Item.Text &
                                            "," & ed_NrParcela.Text &
                                            "," & txt_Conta_Corrente.Text &
                                            ", " & txt_Conta_Corrente.Text &
                                            ", " & Variaveis.Codigo_Empresa &
                                            ", " & Variaveis.Codigo_Filial &
                                            ", " & Replace(CStr(CDbl(txt_VlRecebido.Text) + CDbl(Me.txt_VlMulta.Text) + CDbl(Me.txt_VlJuros.Text) - CDbl(txt_VlDesconto.Text) + CDbl(Me.txt_VlOutros_Acrescimos.Text) - CDbl(Me.txt_VlOutras_Deducoes.Text)), ",", ".") &
                                            ", CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "',102), " & ed_Lancamento.Text & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(ed_Documento.Text, "'", "''") & "', 1)"
                        ConexaoBd.CnBanco.Execute(insertAdtoCliente)


                    End If
            End Select

            Select Case Mid(Me.lab_Origem.Text, 1, 2)
                Case "CR"
                    frm_Principal.st_Status.Text = "Aguarde ... Verificando se Vendas a Prazo Bloqueada."
                    Application.DoEvents()
                    ' A blocked client is offered unblocking only when X_Permite_Venda_APrazo is
                    ' set. DefaultButton2 makes No the default, and only Yes clears
                    ' X_FATURAMENTO_BLOQUEADO.
                    If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FATURAMENTO_BLOQUEADO", "TBL_ENTIDADES", "CD_ENTIDADE = " & ed_Entidade.Text, "", "")) AndAlso X_Permite_Venda_APrazo Then
                        If MsgBox("Vendas a Prazo para o Cliente Atual está Bloqueado!" & vbCrLf & "Deseja Liberar Vendas a Prazo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Principal.st_Status.Text = "Aguarde ... Desbloqueando Vendas a Prazo."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET X_FATURAMENTO_BLOQUEADO = 0 WHERE CD_ENTIDADE = " & ed_Entidade.Text)
                        End If
                    End If
            End Select

            'Gera Crédito na Conta Corrente da Operadora caso o Sistema use TEF e Baixa AutomáticaAtiva.
            If Mid(Me.lab_Origem.Text, 1, 2) = "CR" AndAlso IsNumeric(Me.txt_FrPagto.Text) Then

                ' Card (TEF) handling applies to CR baixas with a numeric payment form. The
                ' repository is created here and disposed at the end of this block.
                Dim repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
                Dim codigoTarifaTEF As Integer
                ' Reads the title's original client, payment form and document number. The
                ' document number is reused on the card receivable and on the tariff entry.
                Dim objNotaFatura = repositorio.BuscarPorQuery($"SELECT CD_CLIENTE, CD_FORMA_PAGAMENTO, NR_DOCUMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = {ed_Lancamento.Text}")
                ' The enclosing If already requires numeric txt_FrPagto, so the typed payment form
                ' is what is used here.
                Dim cdFormaPagamento As Integer = IIf(IsNumeric(Me.txt_FrPagto.Text), Me.txt_FrPagto.Text, objNotaFatura.CD_FORMA_PAGAMENTO)
                ' A card receivable is created only when the baixa's payment form differs from the
                ' one on the original title.
                If objNotaFatura.CD_FORMA_PAGAMENTO <> cdFormaPagamento Then

                    Dim objFormasPagamento = repositorio.BuscarPorQuery($"SELECT X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA, PR_ADMINISTRADORA_TEF, CD_CARTEIRA_PDV, CD_ENTIDADE_TEF, CD_TIPO_PAGAMENTO, VL_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS, PR_ADICIONAL_PARCELAS FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {cdFormaPagamento}")
                    ' The payment form must be flagged to generate a receivable for the card
                    ' entity and must have a numeric PDV portfolio. Otherwise nothing in this
                    ' block is created.
                    If CBool(objFormasPagamento.X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA) AndAlso IsNumeric(objFormasPagamento.CD_CARTEIRA_PDV) Then

                        Dim vlrecebido As Double = txt_VlRecebido.Text
                        Dim vlDesconto As Double = txt_VlDesconto.Text
                        Dim vlJuros As Double = txt_VlJuros.Text
                        Dim vlMulta As Double = txt_VlMulta.Text
                        Dim vlOutrasDeducoes As Double = Me.txt_VlOutras_Deducoes.Text
                        Dim vlOutrosAcrescimos As Double = Me.txt_VlOutros_Acrescimos.Text
                        ' The net is the same combination used for advances. For example, 1000 − 0
                        ' + 0 + 0 + 0 − 0 = 1000.
                        Dim vlTotal = (vlrecebido - vlDesconto + vlJuros + vlMulta + vlOutrosAcrescimos - vlOutrasDeducoes)

                        ' The administrator's fee is a percentage of the net, and the receivable
                        ' keeps the rest. Example: 2.5% of 1000 gives a fee of 25 and a title of
                        ' 975.
                        Dim vlAdministradora As Double = vlTotal * CDbl(objFormasPagamento.PR_ADMINISTRADORA_TEF) / 100
                        Dim vlTitulo As Double = vlTotal - vlAdministradora

                        Dim dtEmissao As DateTime = Funcoes.Busca_DataHora_Servidor(1)
                        ' A new client-side recordset opened on an empty match is used only to
                        ' insert one receivable for the card entity. It is linked back to this
                        ' lancamento through CD_LANCAMENTO_ORIGEM.
                        Dim objlcto = New ADODB.Recordset
                        With objlcto
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            Call .Open("SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)", Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            Call .AddNew()
                            'Insere Dados no Campo.
                            .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                            .Fields("DT_ATUALIZACAO").Value = dtEmissao
                            .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                            .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                            .Fields("CD_CLIENTE").Value = objFormasPagamento.CD_ENTIDADE_TEF
                            .Fields("CD_FORMA_PAGAMENTO").Value = cdFormaPagamento
                            .Fields("CD_CARTEIRA").Value = objFormasPagamento.CD_CARTEIRA_PDV
                            .Fields("DT_EMISSAO").Value = dtEmissao
                            .Fields("DT_LANCAMENTO").Value = dtEmissao
                            .Fields("NR_DOCUMENTO").Value = objNotaFatura.NR_DOCUMENTO
                            .Fields("VL_TITULO").Value = vlTitulo
                            .Fields("DS_ESPECIE").Value = "TEF"
                            .Fields("CD_LANCAMENTO_ORIGEM").Value = ed_Lancamento.Text
                            .Fields("CD_ORIGEM_DADOS").Value = 51
                            .Update()

                        End With
                        ' The generated CD_LANCAMENTO is read after Update and before Close. The
                        ' parcels inserted below depend on it.
                        Dim codigoLancamentoReceber As Integer = objlcto.Fields("CD_LANCAMENTO").Value

                        objlcto.Close()

                        ' Parcels are generated only when the payment form has a non-zero payment
                        ' type.
                        If objFormasPagamento.CD_TIPO_PAGAMENTO <> 0 Then

                            ' The additional percentage raises vlTitulo only after the title row
                            ' was saved. It therefore affects the parcels and not VL_TITULO.
                            ' Example: 975 with 2% becomes 994.50.
                            If objFormasPagamento.PR_ADICIONAL_PARCELAS > 0 Then
                                vlTitulo += vlTitulo * objFormasPagamento.PR_ADICIONAL_PARCELAS / 100
                            End If

                            Dim objParcelas As ADODB.Recordset

                            objParcelas = New ADODB.Recordset
                            objParcelas.ActiveConnection = ConexaoBd.CnBanco
                            objParcelas.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' The payment form's day table gives one row per parcel: the parcel
                            ' number in CD_ITEM and the offset in NR_DIAS.
                            Call Procedures.Abrir_RecordSet("Gravar", Me.Name, 0, objParcelas, $"SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = {cdFormaPagamento})")

                            Dim vl_Parcela1 As Double = 0
                            Dim vl_Diferenca As Double = 0
                            Dim vl_Ajuste_Parc As Double = 0

                            ' With no day rows, no parcels are inserted, and the receivable keeps
                            ' only its header.
                            If objParcelas.RecordCount > 0 Then

                                ' X_GERAR_DIFERENCA_PRIMEIRA_PARCELA is handed to
                                ' CalcularValorAjusteParcela below, which decides which parcel
                                ' absorbs the rounding difference.
                                Dim x_GeraDif As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {cdFormaPagamento}", False, False)

                                If vlTitulo > 0 Then
                                    ' Each parcel is the title divided by the parcel count,
                                    ' truncated to two decimals. Example: 100 over 3 gives 33.33.
                                    vl_Parcela1 = Funcoes.Truncate(vlTitulo / objParcelas.RecordCount, 2)
                                    ' The value is cut further through its text. Left keeps the
                                    ' characters up to two past the first comma found in the
                                    ' Standard-formatted value.
                                    vl_Parcela1 = Microsoft.VisualBasic.Left(vl_Parcela1, InStr(1, Format(vl_Parcela1, "Standard"), ",", CompareMethod.Binary) + 2)
                                    ' The cent left over after the even split is kept. Example:
                                    ' 100 − 33.33 × 3 = 0.01.
                                    vl_Diferenca = Format(vlTitulo - (vl_Parcela1 * objParcelas.RecordCount), "0.00")
                                End If

                                If vl_Parcela1 > 0 Then

                                    Dim objCalculoDataVencimento = New Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes With {
                                                                            .CodigoCliente = CInt(objFormasPagamento.CD_ENTIDADE_TEF),
                                                                            .CodigoFormaPagamento = cdFormaPagamento,
                                                                            .DataBaseVencimento = dtEmissao
                                                                        }

                                    Dim servicoCalculoDataVencimento = New CalculoDataVencimento(objCalculoDataVencimento)

                                    While Not objParcelas.EOF

                                        ' The loop stops as soon as a parcel with the current
                                        ' number already exists for the new receivable, so later
                                        ' parcel numbers are not inserted either.
                                        If _repositorioFinanceiro.ObterParcelasTituloReceberNumeroParcela(codigoLancamentoReceber, CInt(objParcelas.Fields("Cd_Item").Value)).Any Then
                                            Exit While
                                        Else

                                            ' The due date is computed from the emission date, the
                                            ' card entity and the payment form, stepping by this
                                            ' row's NR_DIAS.
                                            Dim data = servicoCalculoDataVencimento.ObterProximaDataVencimento(objParcelas.Fields("Nr_Dias").Value)
                                            ' The adjustment depends on the row's position in the
                                            ' day table, the difference and the first-parcel flag.
                                            ' For example, one parcel may carry the extra 0.01.
                                            vl_Ajuste_Parc = Funcoes.CalcularValorAjusteParcela(vl_Diferenca, objParcelas.AbsolutePosition, x_GeraDif)
                                            ' Each parcel value is the base amount plus its
                                            ' adjustment plus the form's fixed
                                            ' VL_ADICIONAL_PARCELAS, written with a dot decimal.
                                            Dim sqlInsert = $"INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO,    CD_CARTEIRA,                      CD_USUARIO,       CD_USUARIOAT,     NR_PARCELA,                                DT_VENCIMENTO,      VL_PARCELA) " &
                                                            $"VALUES                                               ({codigoLancamentoReceber}, {objFormasPagamento.CD_CARTEIRA_PDV}, {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, {objParcelas.Fields("Cd_Item").Value}, '{data}', {Replace(CStr(vl_Parcela1 + vl_Ajuste_Parc + objFormasPagamento.VL_ADICIONAL_PARCELAS), ",", ".")})"
                                            ConexaoBd.CnBanco.Execute(sqlInsert)
                                        End If

                                        objParcelas.MoveNext()

                                    End While

                                End If

                                vl_Parcela1 = 0
                                vl_Diferenca = 0
                                vl_Ajuste_Parc = 0

                            End If
                            objParcelas.Close()
                            objParcelas = Nothing
                        End If


                        ' The company row supplies the bank account, history, accounting account,
                        ' management account and cost centre used for the card tariff entry.
                        Dim objcliente = repositorio.BuscarPorQuery($"SELECT CD_CONTA_CORRENTE_TARIFA_TEF, CD_HISTORICO_TARIFA_TEF, CD_CONTA_CTB_TARIFA_TEF, CD_CONTA_GERENCIAL_TARIFA_TEF, CD_CENTRO_CUSTO_TARIFA_TEF FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}")

                        Dim lcto = New ADODB.Recordset
                        With lcto
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' A second recordset inserts one daily bank-account entry. If the
                            ' company has no tariff bank account, the resulting foreign-key
                            ' failure is turned into a specific message by the Catch.
                            Call .Open("SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)", Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        End With

                        Dim cdCentroCusto As Integer = 0
                        Dim cdGerencial As Integer = 0

                        If IsNumeric(objcliente.CD_CONTA_GERENCIAL_TARIFA_TEF) Then
                            cdGerencial = objcliente.CD_CONTA_GERENCIAL_TARIFA_TEF
                        End If

                        If IsNumeric(objcliente.CD_CENTRO_CUSTO_TARIFA_TEF) Then
                            cdCentroCusto = objcliente.CD_CENTRO_CUSTO_TARIFA_TEF
                        End If

                        ' Formatting through dd/MM/yy and back drops the time of day. The entry
                        ' and accounting dates are then date-only while DT_ATUALIZACAO keeps the
                        ' full timestamp.
                        Dim dtLancamento As DateTime = CDate(Format(dtEmissao, "dd/MM/yy"))

                        With lcto
                            .AddNew()
                            .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                            .Fields("DT_ATUALIZACAO").Value = dtEmissao
                            .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                            .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                            .Fields("CD_ENTIDADE").Value = objFormasPagamento.CD_ENTIDADE_TEF
                            .Fields("CD_CONTA_CORRENTE").Value = objcliente.CD_CONTA_CORRENTE_TARIFA_TEF
                            .Fields("CD_HISTORICO").Value = objcliente.CD_HISTORICO_TARIFA_TEF
                            .Fields("DT_LANCAMENTO").Value = dtLancamento
                            .Fields("DT_CONTABIL").Value = dtLancamento
                            .Fields("NR_DOCUMENTO").Value = objNotaFatura.NR_DOCUMENTO
                            ' The outflow is the administrator's fee computed above. With the
                            ' earlier example, that is 25.
                            .Fields("VL_SAIDA").Value = vlAdministradora
                            .Fields("CD_CONTA_SAIDA").Value = objcliente.CD_CONTA_CTB_TARIFA_TEF
                            .Fields("DS_REFERENTE").Value = "TARIFA TEF"
                            .Update()
                        End With

                        ' The entry's generated key is kept for the cost split and for
                        ' contabilizarTarifa below.
                        codigoTarifaTEF = lcto.Fields("CD_LANCAMENTO").Value

                        lcto.Close()

                        ' The tariff is split by cost centre only when the company has a non-zero
                        ' tariff cost centre. A missing management account is passed as 0.
                        If cdCentroCusto <> 0 Then
                            Procedures.DesdobrarCustosTarifaTEF(New Mivorio.Empresarial.Dominio.ObjetosDeValor.Financeiro.ParametrosDesdobrarTarifaTEF With {
                                                     .codigoLancamento = codigoTarifaTEF,
                                                     .valorDesdobramento = vlAdministradora,
                                                     .centroCusto = cdCentroCusto,
                                                     .contaGerencial = cdGerencial,
                                                     .contaCorrente = objcliente.CD_CONTA_CORRENTE_TARIFA_TEF}
                        )

                        End If

                    End If
                End If

                If Mid(Me.lab_Origem.Text, 1, 2) = "CR" Then
                    ' Runs for every CR baixa with a numeric payment form. When no tariff entry
                    ' was created above, codigoTarifaTEF is still 0.
                    contabilizarTarifa(True, codigoTarifaTEF, jalneMex.Contabilizacao.OrigemContabilizacao.TaxasCartao)
                Else
                    contabilizarTarifa(False, codigoTarifaTEF, jalneMex.Contabilizacao.OrigemContabilizacao.TarifasCP)
                End If

                repositorio.Dispose()
            End If

            'Relatório de Recibo
            If X_Solicita_Impressao_Recibo = True Then Relatorio_Recibos(ed_Item.Text)

            ' Cost splitting runs only when no CustosDesdobrados row exists yet for this
            ' lancamento, so an existing split is not redone on save.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Empresa usa Desdobramento de Custos."
            Application.DoEvents()
            If Not _contextoIoC.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.CustosDesdobrados)(Function(x) x.CodigoLancamento = CDbl(ed_Lancamento.Text)).Any() Then

                Dim itemCentroCusto As Centro_Custo_Baixa

                itemCentroCusto = New Centro_Custo_Baixa

                'Verifica se o Regime de Apuração de Custo é Por Caixa.
                If Nr_Regime_Apuracao_Custo = 3 Then
                    ' The split item is built from the form's current values, with both the
                    ' emission and posting dates set to the receipt date.
                    itemCentroCusto.CD_CONTA_CORRENTE = Me.txt_Conta_Corrente.Text
                    itemCentroCusto.CD_ITEM_PARCELA = Me.ed_Item.Text
                    itemCentroCusto.COD_LANCAMENTO = Me.ed_Lancamento.Text
                    Select Case Mid(Me.lab_Origem.Text, 1, 2)
                        Case "CR"
                            ' The origin codes 15 for CR and 14 for CP are passed to
                            ' Desdobra_Centro_Custo_Baixa. TF leaves COD_ORIGEM unset.
                            itemCentroCusto.COD_ORIGEM = 15
                        Case "CP"
                            itemCentroCusto.COD_ORIGEM = 14
                    End Select
                    itemCentroCusto.DT_EMISSAO = Me.txt_DtRecebimento.Text
                    itemCentroCusto.DT_LANCAMENTO = Me.txt_DtRecebimento.Text
                    itemCentroCusto.DT_VENCIMENTO = Me.ed_DtVencimento.Text
                    itemCentroCusto.NR_PARCELA = ed_NrParcela.Text
                    itemCentroCusto.NR_PARCELAS = ed_NrParcelas.Text
                    If Trim(Me.txt_VlRecebido.Text) <> "" Then
                        ' The amount to split is received plus interest minus discount, with no
                        ' fine or other items. Example: 500 + 10 − 20 = 490.
                        itemCentroCusto.VL_BAIXA = CDbl(Me.txt_VlRecebido.Text) + CDbl(Me.txt_VlJuros.Text) - CDbl(Me.txt_VlDesconto.Text)
                    Else
                        itemCentroCusto.VL_BAIXA = CDbl(0)
                    End If
                    If Trim(Me.txt_VlJuros.Text) <> "" Then
                        itemCentroCusto.VL_JUROS = CDbl(Me.txt_VlJuros.Text)
                    Else
                        itemCentroCusto.VL_JUROS = 0
                    End If
                    If Trim(Me.txt_VlMulta.Text) <> "" Then
                        itemCentroCusto.VL_MULTA = CDbl(Me.txt_VlMulta.Text)
                    Else
                        itemCentroCusto.VL_MULTA = 0
                    End If
                    If Trim(Me.txt_VlDesconto.Text) <> "" Then
                        itemCentroCusto.VL_DESCONTO = CDbl(Me.txt_VlDesconto.Text)
                    Else
                        itemCentroCusto.VL_DESCONTO = CDbl(0)
                    End If
                    ' The parcel value is assigned straight from the text. It relies on
                    ' ed_VlParcela holding a number.
                    itemCentroCusto.VL_PARCELA = Me.ed_VlParcela.Text
                    itemCentroCusto.CD_FILIAL = Variaveis.Codigo_Filial

                    ' Runs only for the regime checked above. For any other regime, this block
                    ' does nothing even when no split exists.
                    Call Procedures.Desdobra_Centro_Custo_Baixa(itemCentroCusto)
                End If
            End If
            ' Regimes 0 and 1 open nothing. Any other regime may open the cost-split form for this
            ' form, depending on the CR or CP flag.
            Select Case Nr_Regime_Apuracao_Custo
                Case 0, 1
                Case Else
                    Variaveis.frm_Chamou = Me.Name
                    Select Case Mid(Me.lab_Origem.Text, 1, 2)
                        Case "CR"
                            If X_Abrir_Custos_CR Then
                                Procedures.Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                            End If
                        Case "CP"
                            If X_Abrir_Custos_CP Then
                                Procedures.Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                            End If
                    End Select
            End Select

            Select Case Mid(lab_Origem.Text, 1, 2)
                Case "CP"
                    ' For CP, the financial projection status is refreshed with False after all
                    ' other effects have run.
                    Call AtualizarStatusProjecaoFinanceira(False)
            End Select

            Me.st_Status.Text = "Pronto."

            ' Novo(0) clears the form for the next baixa, and CarregarTotalizador refreshes the
            ' totals that were just changed.
            Call Novo(0)
            Call CarregarTotalizador()

        Catch ex As Exception
            ' State 1 is ADO's open state. A pending AddNew or edit is cancelled only when the
            ' recordset is open and positioned on a row.
            If TbFinanceiroBaixaTitulos.State = 1 AndAlso Not TbFinanceiroBaixaTitulos.BOF AndAlso Not TbFinanceiroBaixaTitulos.EOF Then TbFinanceiroBaixaTitulos.CancelUpdate()
            ' A failure on the daily-entry bank-account foreign key is explained to the user as a
            ' missing tariff account in the company setup. All other errors go to the general
            ' handler.
            If ex.Message.Contains("FK_TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_CD_CONTA_CORRENTE") Then
                MsgBox($"Atenção!{vbCrLf}Forma de pagamento utilizada gera Lançamento Diário referente a Tarifa do Cartão.{vbCrLf}É necessário informar a Conta Corrente para tarifa no Cadastro da Empresa!", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                ' The log text joins lancamento, message and stack trace with "|" and names this
                ' method.
                Procedures.Trata_Erros($"{ed_Lancamento.Text}|{ex.Message}|{ex.StackTrace}|{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
            End If
            ' Closes the loading indicator opened at the start, since an exception bypasses the
            ' Loading_Fim calls on the early returns.
            Procedures.Loading_Fim(False)
        End Try
    End Sub

End Class
