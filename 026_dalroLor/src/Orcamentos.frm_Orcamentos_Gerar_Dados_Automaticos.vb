' Invoices one sales document and then runs the financial and stock steps that follow from it,
' working on the form's shared database connection CnBanco. Documento_Fatura is the entry point:
' it reads the document header from SEL_NOTAS_FATURAMENTO when X_Gerar_Outras is False and from
' SEL_NOTAS_EMITIDAS otherwise, runs its checks, calls Faturar_Lancamento, and only after the
' stock update succeeds runs the follow-up helpers. The helpers run in a fixed order:
' Verificar_Forma_Pagamento, then Gera_Limite_Credito, then Gera_Boleto_Faturamento, then
' Atualiza_Ultima_Venda_Entidade. Installment rows that Verificar_Forma_Pagamento may create are
' counted by the later steps through Busca_Count on Ds_Tabela_Parcela_Gerar_NF. Each helper either
' re-reads what it needs by the document code or takes it as arguments, and reports progress on
' frm_Principal's status bar.
Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses between the cash path and the installment and receivables path from the document's
    ''' payment form, inside one transaction, and afterwards stores the installment count on the
    ''' document. Returns True only if the header row exists, the transaction starts and none of the
    ''' cash, receivables or commit steps reports False. The caller ignores the result.
    ''' </summary>
    Private Function Verificar_Forma_Pagamento(Cod_Lancamento_NF As Int32) As Boolean
        Verificar_Forma_Pagamento = False
        Try
            Dim Mensagem As String = String.Empty
            ' A new recordset is used on each call, so the State check below only matters if the
            ' object is reused.
            Dim Rst_Orcamentos_Gerar_Dados_Automaticos As New ADODB.Recordset

            'Verificando se tem parcelas de ROMANEIO para serem geradas depois do faturamento.
            With Rst_Orcamentos_Gerar_Dados_Automaticos
                If .State = 1 Then .Close()
                .ActiveConnection = CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, which gives a real RecordCount for
                ' the test further down.
                .CursorLocation = 3

                'Se estiver gerando DFe.
                If X_Gerar_Outras = False Then
                    ' Same column list as in Documento_Fatura, so both methods read identical
                    ' field names whichever view is used.
                    Mensagem = "SELECT " &
                                              "CD_LANCAMENTO,            " &
                                              "CD_STATUS,                " &
                                              "CD_CLIENTE, " &
                                              "CD_FILIAL, " &
                                              "CD_CARTEIRA, " &
                                              "CD_FORMA_PAGAMENTO, " &
                                              "ISNULL(CD_TRANSPORTADOR_REDESPACHO, '') AS CD_TRANSPORTADOR_REDESPACHO, " &
                                              "ISNULL(DS_OBS, '') AS DS_OBS, " &
                                              "ISNULL(CD_MOEDA, '') AS CD_MOEDA, " &
                                              "CD_SERIE_NF, " &
                                              "VL_COTACAO, " &
                                              "VL_TOTAL, " &
                                              "VL_PRODUTOS, " &
                                              "VL_SERVICOS, " &
                                              "DT_EMISSAO, " &
                                              "ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, " &
                                              "NR_CPFCNPJ_FILIAL, NR_SERIE_DANFE " &
                                            "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                                              "WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")"

                Else
                    ' The alternate view is aliased to the same names, with CD_MOEDA forced to ''
                    ' and VL_COTACAO to 0, so the field reads below need no branching.
                    Mensagem = "SELECT " &
                                              "CD_NOTA AS CD_LANCAMENTO, " &
                                              "CD_STATUS, " &
                                              "CD_ENTIDADE AS CD_CLIENTE, " &
                                              "CD_FILIAL, " &
                                              "CD_CARTEIRA, " &
                                              "CD_FORMA_PAGAMENTO, " &
                                              "ISNULL(CD_TRANSPORTADOR_REDESPACHO, '') AS CD_TRANSPORTADOR_REDESPACHO, " &
                                              "ISNULL(DS_OBS, '') AS DS_OBS, " &
                                              "'' AS CD_MOEDA, " &
                                              "CD_SERIE_NF, " &
                                              "0 AS VL_COTACAO, " &
                                              "VL_TOTAL, " &
                                              "VL_PRODUTOS, " &
                                              "VL_SERVICOS, " &
                                              "DT_EMISSAO, " &
                                              "ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, " &
                                              "NR_CPFCNPJ_FILIAL, NR_SERIE_DANFE " &
                                            "FROM DBO.SEL_NOTAS_EMITIDAS " &
                                              "WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")"
                End If

                'Abrindo sempre um RecordSet diferente para nao dar pau!
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Orcamentos_Gerar_Dados_Automaticos, Mensagem)

                ' With no matching row, no transaction is started and the result is False, but the
                ' NR_PARCELAS update after the With block still runs.
                If .RecordCount > 0 Then

                    'Iniciando a transacao.
                    If Transacao_Iniciar(Me) = False Then
                        ' The recordset is closed before leaving, because the Close at the end of
                        ' the block is skipped by this exit.
                        Verificar_Forma_Pagamento = False
                        .Close()
                        Exit Function
                    End If
                    ' Set to True only once the transaction is open. The later steps can only
                    ' lower it to False; they do not stop the commit.
                    Verificar_Forma_Pagamento = True

                    'Verificando se é forma de pagamento com parcelas automaticas.
                    If Verifica_Forma_Pagamento(.Fields("CD_FORMA_PAGAMENTO").Value) = True Then

                        'Gerando o caixa.
                        Select Case Gera_Caixa(.Fields("VL_TOTAL").Value, .Fields("VL_SERVICOS").Value, .Fields("CD_FILIAL").Value, Cod_Lancamento_NF, .Fields("NR_DOCUMENTO").Value)

                            ' A False from Gera_Caixa is only recorded in the result, and
                            ' Transacao_Finalizar below still runs.
                            Case False
                                Verificar_Forma_Pagamento = False

                        End Select

                    Else
                        ' Comparisons evaluate left to right, so this is (count = 0) = True:
                        ' installments are generated only when none exist yet for the document. A
                        ' second call therefore adds no duplicates.
                        If CLng(Documento_Verifica_Parcela(CInt(Cod_Lancamento_NF))) = 0 = True Then

                            'Gerando as parcelas financeiras automaticamente.
                            Documento_Gera_Parcelas(
                                                       .Fields("VL_TOTAL").Value,
                                                       .Fields("DT_EMISSAO").Value,
                                                       .Fields("CD_CLIENTE").Value,
                                                       .Fields("CD_FORMA_PAGAMENTO").Value,
                                                       .Fields("CD_MOEDA").Value,
                                                       .Fields("VL_COTACAO").Value,
                                                       Cod_Lancamento_NF,
                                                       .Fields("CD_CARTEIRA").Value)
                        End If

                        ' Receivables are generated only if at least one installment row now
                        ' exists, whether it was just generated or already present. For example, a
                        ' payment form that produced zero rows skips this step.
                        If Busca_Count(Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF) > 0 Then

                            'Gerando Contas a Receber.
                            Select Case Gera_Contas_AReceber(
                                                                    X_Movimenta_Limite_Credito_Documento_Fatura,
                                                                    .Fields("CD_MOEDA").Value,
                                                                    .Fields("VL_COTACAO").Value,
                                                                    Cod_Lancamento_NF,
                                                                    .Fields("NR_DOCUMENTO").Value)

                                ' As with the cash path, a failed receivables step lowers the
                                ' result but the transaction is still finalized.
                                Case False
                                    Verificar_Forma_Pagamento = False

                            End Select
                        End If

                    End If

                    'Finalizando a transacao.
                    If Transacao_Finalizar(Me) = False Then
                        ' A failed commit also makes the method report False.
                        Verificar_Forma_Pagamento = False
                    End If

                Else
                    ' Reached when the header row is missing.
                    Verificar_Forma_Pagamento = False
                End If
                .Close()

            End With
            ' Releases the recordset once it has been closed inside the block.
            Rst_Orcamentos_Gerar_Dados_Automaticos = Nothing

            ' DoEvents lets the status text repaint before the UPDATE blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Número de Parcelas."
            Application.DoEvents()

            ' Runs after the transaction has finished, and also when no header row was found.
            ' NR_PARCELAS becomes the current row count, for example 3 when three installments
            ' exist and 0 when none do.
            CnBanco.Execute("UPDATE DBO." & Ds_Tabela_Gerar_NF & " " &
                            "SET " &
                            "NR_PARCELAS = " & Busca_Count(Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF) & " " &
                            "WHERE (" & Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF & ")")

        Catch ex As Exception

            ' The transaction is cancelled, the error is reported and False returned.
            Transacao_Cancelar(Me)

            ' Any exception, including one from Abrir_RecordSet or the UPDATE, cancels the
            ' transaction, returns False and is reported through Trata_Erros instead of being
            ' rethrown.
            Verificar_Forma_Pagamento = False
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function

    ''' <summary>
    ''' Relies on Documento_Fatura having called Verificar_Forma_Pagamento first for the same
    ''' document, since installment rows may be generated there.
    ''' </summary>
    Private Function Gera_Limite_Credito(Cod_Lancamento_NF As Int32, CodCliente As Int32) As Boolean
        Dim Mensagem As String = "Aguarde... Verificando se Existem Parcelas Financeiras."
        Atualizar_Menu_Status(Mensagem)
        ' With no installment rows the stored procedure is not called, so a document without
        ' installments leaves the credit limit untouched.
        If (Busca_Count(Ds_Tabela_Parcela_Gerar_NF, Ds_Campo_Gerar_NF & " = " & Cod_Lancamento_NF)) > 0 Then
            Mensagem = "Aguarde... Gerando Limite de Crédito."
            Atualizar_Menu_Status(Mensagem)
            ' The document code, three fixed arguments, the logged-in user and the customer are
            ' concatenated into the procedure call in that order.
            CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & Cod_Lancamento_NF & ", 1, 0, 0, " & Codigo_Usuario & ", " & CodCliente)
        End If

    End Function

    ''' <summary>
    ''' Generates a bank slip for the invoiced document when its portfolio has a numeric agreement
    ''' code.
    ''' </summary>
    Private Function Gera_Boleto_Faturamento(Cod_Lancamento_NF As Int32, Cod_Carteira As Int32) As Boolean
        ' Only the SEL_NOTAS_FATURAMENTO path generates slips. When X_Gerar_Outras is True nothing
        ' happens.
        If X_Gerar_Outras = False Then

            ' The document must be in status 2 as returned by Documento_Status. Any other status
            ' skips slip generation.
            If Documento_Status(Cod_Lancamento_NF) = 2 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Convênio Boleto/Carteira."
                Application.DoEvents()

                ' The agreement code comes from the portfolio row passed in, which
                ' Documento_Fatura takes from CD_CARTEIRA of the header.
                Dim Cod_Convenio As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Cod_Carteira, "", "")

                ' Set before the numeric check, so it changes to the form's Name followed by
                ' _Boleto_Automatico even when no slip is generated.
                Variaveis.frm_Chamou = Name & "_Boleto_Automatico"

                ' An empty or non-numeric agreement code skips both the slip generation and the
                ' stored procedure below.
                If IsNumeric(Cod_Convenio) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Nosso Número."
                    Application.DoEvents()

                    ' The starting slip number for the agreement is passed as a string straight
                    ' into Gerar_Boleto_Bancario.
                    Dim Cod_Nosso_NumeroINI As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cod_Convenio, "", "")

                    'Boleto direto
                    Dim Arq As New jalneMex.Conexao With {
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
                        .User_DB_Principal = ConexaoBd.User_DB,
                        .Senha_DB_Principal = ConexaoBd.Senha_DB,
                        .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio,
                        .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
                        .frm_Chamou_Principal = frm_Chamou
                    }

                    ' The Conexao built above carries the main form's status bar, menus,
                    ' connections, database credentials and company, branch and user codes into
                    ' the slip component.
                    Dim Novo_Boleto As New jalneMex.Boleto(Arq) 'Siplicando a conexao ao formulario de boleto
                    ' The form's Tag holds the document code while the slip is generated.
                    Tag = Cod_Lancamento_NF
                    ' The agreement, the starting number, this form's Name and the document code
                    ' are passed along with fixed flags.
                    Call Novo_Boleto.Gerar_Boleto_Bancario(Cod_Convenio, Cod_Nosso_NumeroINI, 1, True, False, Name, Cod_Lancamento_NF, "0", False, False, "")

                    ' Runs after the slip call returns, with the same agreement code and the
                    ' logged-in user.
                    CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & Cod_Convenio & "," & Codigo_Usuario)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Records the document total and issue date as the customer's last sale, only on the
    ''' SEL_NOTAS_FATURAMENTO path.
    ''' </summary>
    Private Function Atualiza_Ultima_Venda_Entidade(Cod_Entidade As Int32, ValorTotal As String, DtEmissao As String) As Boolean

        If X_Gerar_Outras = False Then
            Dim Mensagem As String = "Aguarde... Atualizando Dados Última Venda Cliente."
            Atualizar_Menu_Status(Mensagem)

            ' CDbl turns the text into a number, and the implicit conversion back to text for
            ' Replace uses the current culture; replacing commas with dots gives a SQL literal,
            ' for example 1234,5 becomes 1234.5. The date is written as two-digit year, month and
            ' day.
            CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES " &
            "SET " &
            "VL_ULTIMA_VENDA = " & Replace(CDbl(ValorTotal), ",", ".") & ", " &
            "DT_ULTIMA_VENDA = '" & Format(CDate(DtEmissao), "yyMMdd") & "' " &
            "WHERE CD_ENTIDADE = " & Cod_Entidade)
        End If

    End Function

    'Função de Faturar um Pedido de Venda
    Private Sub Documento_Fatura(X_NotaFiscal As Byte, X_NFe As Boolean, X_NFSe As Boolean, Cod_Lancamento_NF As String, ByRef Nr_Documento As String)

        ' Any exception below cancels the open transaction, if any, and is reported rather than
        ' rethrown.
        Try
            Dim Mensagem As String = "Aguarde... Verificando dados do documento atual."
            Atualizar_Menu_Status(Mensagem)

            ' A non-numeric code ends the method silently before it is concatenated into the
            ' query, and Nr_Documento is left as the caller passed it.
            If IsNumeric(Cod_Lancamento_NF) = False Then
                Exit Sub
            End If

            ' Nr_Documento is an output: it is set from this recordset and then passed on to
            ' Faturar_Lancamento.
            Dim Rst_Documentos_Faturas As New ADODB.Recordset
            Dim Msg As String = ""

            With Rst_Documentos_Faturas
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                'Se estiver gerando DFe.
                If X_Gerar_Outras = False Then
                    ' Same column list as in Verificar_Forma_Pagamento, so the two methods read
                    ' the same fields from either view.
                    Msg = "SELECT " &
                                              "CD_LANCAMENTO,            " &
                                              "CD_STATUS,                " &
                                              "CD_CLIENTE, " &
                                              "CD_FILIAL, " &
                                              "CD_CARTEIRA, " &
                                              "CD_FORMA_PAGAMENTO, " &
                                              "ISNULL(CD_TRANSPORTADOR_REDESPACHO, '') AS CD_TRANSPORTADOR_REDESPACHO, " &
                                              "ISNULL(DS_OBS, '') AS DS_OBS, " &
                                              "ISNULL(CD_MOEDA, '') AS CD_MOEDA, " &
                                              "CD_SERIE_NF, " &
                                              "VL_COTACAO, " &
                                              "VL_TOTAL, " &
                                              "VL_PRODUTOS, " &
                                              "VL_SERVICOS, " &
                                              "DT_EMISSAO, " &
                                              "ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, " &
                                              "NR_CPFCNPJ_FILIAL, NR_SERIE_DANFE " &
                                            "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                                              "WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")"

                Else
                    ' The alternate view is mapped onto the same names, with CD_MOEDA and
                    ' VL_COTACAO filled by constants.
                    Msg = "SELECT " &
                                              "CD_NOTA AS CD_LANCAMENTO, " &
                                              "CD_STATUS, " &
                                              "CD_ENTIDADE AS CD_CLIENTE, " &
                                              "CD_FILIAL, " &
                                              "CD_CARTEIRA, " &
                                              "CD_FORMA_PAGAMENTO, " &
                                              "ISNULL(CD_TRANSPORTADOR_REDESPACHO, '') AS CD_TRANSPORTADOR_REDESPACHO, " &
                                              "ISNULL(DS_OBS, '') AS DS_OBS, " &
                                              "'' AS CD_MOEDA, " &
                                              "CD_SERIE_NF, " &
                                              "0 AS VL_COTACAO, " &
                                              "VL_TOTAL, " &
                                              "VL_PRODUTOS, " &
                                              "VL_SERVICOS, " &
                                              "DT_EMISSAO, " &
                                              "ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, " &
                                              "NR_CPFCNPJ_FILIAL, NR_SERIE_DANFE " &
                                            "FROM DBO.SEL_NOTAS_EMITIDAS " &
                                              "WHERE (CD_NOTA = " & Cod_Lancamento_NF & ")"
                End If

                'Abrindo sempre um RecordSet diferente para nao dar pau!
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Documentos_Faturas, Msg)

                ' The query text is not needed after the open, so the variable is cleared.
                Msg = String.Empty

                ' When no row is found, nothing else happens beyond closing the recordset.
                If .RecordCount > 0 Then

                    'Enviando o numero do documento fiscal.
                    Nr_Documento = .Fields("NR_DOCUMENTO").Value

                    ' ISNULL makes a missing number 0, so a document without a number, or with 0,
                    ' is returned to the caller as an empty string.
                    If CDbl(Nr_Documento) <= 0 Then
                        Nr_Documento = ""
                    End If

                    ' A document that is already invoiced stops here, after Nr_Documento has been
                    ' filled, so the caller still gets its existing number.
                    If X_Nota_Faturada(X_NFe, X_NFSe, Cod_Lancamento_NF) = True Then
                        Exit Sub
                    End If

                    'Fazendo estes processos se estiver gerando pelo DFe.
                    If X_Gerar_Outras = False Then

                        'Se for para verificar a data do frete para baixar movimento com frete calculado
                        If X_Revalidar_Frete_Outros_Origem = True Then
                            ' Freight revalidation and the Simples Nacional note run only on the
                            ' SEL_NOTAS_FATURAMENTO path and only when their flags are on.
                            Call Validar_Totais_LancamentoVenda_Origem(Me, .Fields("CD_LANCAMENTO").Value)
                        End If

                        'Atualiza Observação no Orçamento com Simples Nacional
                        If X_Gerar_MSG_Simples_Nacional_Automatico = True Then
                            ' Passes the current observation and the product and grand totals from
                            ' the header row.
                            Call Observacao_Simples_Nacional(Cod_Lancamento_NF, Rst_Documentos_Faturas.Fields("DS_OBS").Value, Rst_Documentos_Faturas.Fields("VL_PRODUTOS").Value, Rst_Documentos_Faturas.Fields("VL_TOTAL").Value)
                        End If
                    End If

                    'Verificar as mensagens do lançamento de venda.
                    Gera_Mensagens(Cod_Lancamento_NF)

                    ' Documento Faturado ok pela Receita Federal
                    Call X_Documento_Faturado_Sefaz(Cod_Lancamento_NF, .Fields("CD_FILIAL").Value)

                    ' Caso o material não tenha CFOP do documento não deixa Importar.
                    If X_Material_Sem_CFOP(Cod_Lancamento_NF) = True Then Exit Sub

                    ' Caso o material não tenha Estoque não deixa Importar.
                    If X_Produto_Tem_Estoque(Cod_Lancamento_NF, .Fields("CD_FILIAL").Value) = False Then Exit Sub

                    ' Passes the branch, invoice series, branch tax ID and DANFE series from the
                    ' header row together with Nr_Documento. Only a True result lets the follow-up
                    ' steps run.
                    Dim Faturado As Boolean = Faturar_Lancamento(Cod_Lancamento_NF, X_NotaFiscal, X_NFe, Rst_Documentos_Faturas.Fields("CD_FILIAL").Value, Rst_Documentos_Faturas.Fields("CD_SERIE_NF").Value, Rst_Documentos_Faturas.Fields("NR_CPFCNPJ_FILIAL").Value, Rst_Documentos_Faturas.Fields("NR_SERIE_DANFE").Value, Nr_Documento)

                    ' On failure the method exits without closing the recordset, and no stock,
                    ' accounting or financial step runs.
                    If Faturado = False Then
                        Exit Sub
                    End If

                    'Beleza, faturado. Vamos atualizar o estoque.
                    If Atualizar_Estoque(Cod_Lancamento_NF) = False Then
                        ' When the stock update fails after a successful invoice, accounting,
                        ' delivery control, cost split, installments, credit limit, slip and
                        ' last-sale update are all skipped.
                        Exit Sub
                    Else

                        'Vamos gerar os dados de contabilização
                        Call Gera_Contabilizacao(Cod_Lancamento_NF, Rst_Documentos_Faturas.Fields("CD_FILIAL").Value, Rst_Documentos_Faturas.Fields("CD_FORMA_PAGAMENTO").Value)

                        'Gerando controle de entrega. NF-e
                        Call Gera_Controle_Entrega(Cod_Lancamento_NF)

                        'gerar desdobramentos de produtos AFV
                        If X_Gerar_Outras = False Then
                            ' The first argument is 0 on the SEL_NOTAS_FATURAMENTO path and 1
                            ' otherwise; the document code is the only other value passed.
                            Call Gera_Desdobramento_Custos_Automatico(0, Cod_Lancamento_NF, 0, 0, 0)
                        Else
                            Call Gera_Desdobramento_Custos_Automatico(1, Cod_Lancamento_NF, 0, 0, 0)
                        End If

                        'Verificar Forma de Pagamento/Parcelas
                        Call Verificar_Forma_Pagamento(Cod_Lancamento_NF)

                        'Gerando Limite de Credito
                        Call Gera_Limite_Credito(Cod_Lancamento_NF, Rst_Documentos_Faturas.Fields("CD_CLIENTE").Value)

                        'Gerando Boleto de Faturamento
                        Call Gera_Boleto_Faturamento(Cod_Lancamento_NF, Rst_Documentos_Faturas.Fields("CD_CARTEIRA").Value)

                        'Atualizando dados de última venda
                        Call Atualiza_Ultima_Venda_Entidade(Rst_Documentos_Faturas.Fields("CD_CLIENTE").Value, Rst_Documentos_Faturas.Fields("VL_TOTAL").Value, Rst_Documentos_Faturas.Fields("DT_EMISSAO").Value)

                        'Setando o codigo para chamar em janela de pesquisa.
                        Codigo_Pesquisado = Cod_Lancamento_NF

                    End If

                End If
                ' Reached only when no early exit was taken above.
                .Close()

                'NULANDO VARIAVEIS
                Rst_Documentos_Faturas = Nothing

            End With
        Catch ex As Exception
            ' Cancelling is wrapped in its own Try so that a failure while cancelling cannot stop
            ' the original error from being reported.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            ' Reports the original exception message together with this method's name and the form
            ' name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
