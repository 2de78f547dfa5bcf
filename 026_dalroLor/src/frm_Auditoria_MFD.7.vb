' Turns one point-of-sale sale, given by its key and a dictionary of header values, into financial
' records. First it stores a carteira on the sale and writes the payment-form row. Then, depending
' on flags of the payment form, it writes daily cash-book entries, a receivable title, that
' title's credit limit and one instalment row per configured day offset. Every statement runs on
' the shared connection cnBanco and uses shared values such as Codigo_Usuario,
' Codigo_Conta_Corrente and X_Contabilizar. The payment-form recordset opened at the start stays
' open to the end, because both the cash-book and receivable stages read flags and rates from its
' current row.
Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.ConexaoBd

Partial Public Class frm_Auditoria_MFD

    ''' <summary>
    ''' Takes the sale key and a dictionary that must contain CD_FORMA_PGTO, CD_CLIENTE, VL_TOTAL,
    ''' CD_EMPRESA, CD_FILIAL and CD_VENDEDOR. A missing key makes Item throw; the outer Catch then
    ''' reports it through Trata_Erros before anything is written, because all the dictionary reads
    ''' come first. Both parameters are ByRef, but neither is reassigned here. The list is also
    ''' passed on to Gera_Financeiro_Tarifa_TEF. Cd_Pdv is pasted unquoted into SQL text, so it must
    ''' hold a plain number.
    ''' </summary>
    Private Sub Gerar_Financeiro(ByRef Cd_Pdv As String, ByRef list As Dictionary(Of String, String))
        Try
            Dim Bd_Msg As String

            ' Bd_Msg is reused as the status text for every stage. Each new value is shown through
            ' Atualizar_Menu_Status right after it is set, so the status bar keeps naming the last
            ' stage that started, including when a later error stops the method.
            Bd_Msg = "Aguarde... Gerando Dados Financeiros."

            Atualizar_Menu_Status(Bd_Msg)

            ' CStr(CLng(...)) turns the dictionary text into plain integer text, e.g. "0005"
            ' becomes "5", so it can go into SQL without quotes. Text that is not numeric makes
            ' CLng throw and ends the method in the outer Catch. CD_CLIENTE, CD_EMPRESA and
            ' CD_FILIAL are handled the same way on the next lines.
            Dim Cd_Forma_Pgto As String = CStr(CLng(list.Item("CD_FORMA_PGTO")))
            Dim Cd_Cliente As String = CStr(CLng(list.Item("CD_CLIENTE")))
            ' The total stays as text and goes through CDbl wherever it is used, so it must be in
            ' a form CDbl accepts in the current culture. It changes only when a TEF rate is
            ' deducted further down. The payment-form row and the single cash-book entry use it
            ' before that deduction; the receivable title and its instalments use it after.
            Dim Vl_Total As String = list.Item("VL_TOTAL")
            Dim Cd_Empresa As String = CStr(CLng(list.Item("CD_EMPRESA")))
            Dim Cd_Filial As String = CStr(CLng(list.Item("CD_FILIAL")))
            ' Taken as is, unlike the codes above. It is only written into CD_VENDEDOR of the
            ' receivable title.
            Dim Cd_Vendedor As String = list.Item("CD_VENDEDOR")
            ' Assigning 0 to a String stores "0". Both day values are later compared as text
            ' against "00": "0" > "00" is False and "5" > "00" is True, so "0" means no day set.
            ' They are overwritten from the payment-form row when one is found.
            Dim Nr_Padrao_Dia_Vencimento As String = 0
            Dim Nr_Padrao_Dia_Da_Virada As String = 0

            '		====================================================================================	
            '				******************* INICIO DO FINANCEIRO *******************
            '		==================================================================================== 

            'PEGA A CARTEIRA DO PDV
            Dim Codigo_Carteiro As String

            Bd_Msg = "Aguarde... Pesquisando Forma De Pagamento ECF."

            Atualizar_Menu_Status(Bd_Msg)
            ' Reads the carteira configured for sales on this payment form. The value may not be
            ' numeric; that case is handled only after the payment-form row is confirmed below.
            Codigo_Carteiro = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA_PDV", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pgto, "", "")

            'BUSCA DADOS DA FORMA DE PAGAMENTO
            Dim Rst_Confg_FPG As New ADODB.Recordset
            ' This query-text variable is reused for every later query opened in this method, and
            ' it is cleared after each open.
            Dim Frases_Sql_Confg_FPG As String = ""
            With Rst_Confg_FPG
                .ActiveConnection = cnBanco
                ' A client-side cursor is set before opening, so RecordCount reports the real
                ' number of rows. The RecordCount tests in this method depend on that, and the
                ' other recordsets here are set up the same way.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The view gives the payment form's TEF entity, default due day and virada day,
                ' the X_ flags that pick the cash-book and receivable stages, the TEF rate and
                ' NR_PADRAO_GERAR_FINANCEIRO_TEF. Here the payment form code is quoted in the
                ' filter, while the other queries in this method paste it unquoted.
                Frases_Sql_Confg_FPG = "SELECT CD_FORMA_PAGAMENTO, CD_ENTIDADE_TEF, DS_ENTIDADE_TEF, NR_DIA_PADRAO_VENCIMENTO, NR_DIA_PADRAO_DA_VIRADA, " & _
                                        "X_CAIXA_DIARIO, X_CONTAS_ARECEBER, PR_ADMINISTRADORA_TEF, X_TEF, X_TEF_POS, NR_PADRAO_GERAR_FINANCEIRO_TEF " & _
                                        "FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                                        "WHERE CD_FORMA_PAGAMENTO = '" & Cd_Forma_Pgto & "'"
                ' Abrir_RecordSet receives this method's name and the form name along with the
                ' query, as the other lookups here do. The text is cleared afterwards because the
                ' same variable holds the next query.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Confg_FPG, Frases_Sql_Confg_FPG)
                Frases_Sql_Confg_FPG = String.Empty
                ' With no payment-form row, nothing financial is written. The carteira update, the
                ' payment-form row, the cash-book entries and the receivable title are all
                ' skipped, and the method goes straight to closing the recordset and showing the
                ' final status.
                If .RecordCount > 0 Then
                    'CARTEIRA E VENCIMENTO DA FORMA DE PAGAMENTO
                    If IsNumeric(Codigo_Carteiro) = False Then
                        ' When the configured carteira is not numeric, the user is warned, and the
                        ' lowest CD_CARTEIRA above zero is used instead. The ORDER BY is carried
                        ' inside the filter text given to Busca_Campo_Tabela, and the code relies
                        ' on that call returning the first row's value. The sale then goes on with
                        ' that carteira.
                        MsgBox("Carteira Não Configurada Para A Forma De Pagamento!" & vbNewLine & "Verifique o Cadastro Da Forma De Pagamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Bd_Msg = "Aguarde... Buscando Código Da Carteira."
                        Atualizar_Menu_Status(Bd_Msg)
                        Codigo_Carteiro = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA > 0 ORDER BY CD_CARTEIRA", "", "")
                    End If

                    Try
                        Bd_Msg = "Aguarde... Atualizando Carteira Do Lançamento Atual."
                        Atualizar_Menu_Status(Bd_Msg)
                        ' Blocks the calling thread for one second before the update runs.
                        Threading.Thread.Sleep(1000)
                        ' Stores the chosen carteira on the sale's TBL_PDV row. Codigo_Carteiro is
                        ' pasted unquoted, so a non-numeric value makes the statement fail, and
                        ' the Catch below only logs that failure.
                        cnBanco.Execute("UPDATE DBO.TBL_PDV " & _
                                        "SET CD_CARTEIRA = " & Codigo_Carteiro & " " & _
                                        "WHERE CD_PDV = " & Cd_Pdv)
                        ' GravarMD5 runs on the same TBL_PDV row filter right after the update.
                        ' Keeping it after the UPDATE means it works on the row as just changed.
                        GravarMD5(String.Format("CD_PDV = {0}", CStr(Cd_Pdv)), "TBL_PDV", "")
                    Catch ex As Exception
                        ' A failure in the update or in GravarMD5 is reported through Trata_Erros
                        ' and processing goes on. The later stages therefore run even when the
                        ' carteira was not stored.
                        Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                    End Try

                    'INSERI AS FORMAS DE PAGAMENTO MULTI. NA TABELA DE MULTIPLAS FORMAS DE PAGAMENTO
                    Try
                        Bd_Msg = "Aguarde... Gravando Formas De Pagamento Múltiplas."
                        Atualizar_Menu_Status(Bd_Msg)
                        ' Writes one row for the whole sale into the multiple-payment table, using
                        ' the full total before any TEF deduction. CStr follows the current
                        ' culture, so a decimal comma is replaced by a dot for SQL: 1234,5 becomes
                        ' 1234.5. A failure is logged by the Catch below and the method continues.
                        cnBanco.Execute(" INSERT INTO DBO.TBL_PDV_FORMAS_PAGAMENTO_MULTIPLAS " & _
                                        "    (CD_PDV, " & _
                                        "     CD_CARTEIRA, " & _
                                        "     CD_FORMA_PAGAMENTO, " & _
                                        "     VL_PAGAMENTO) " & _
                                        " VALUES " & _
                                        "    (" & Cd_Pdv & ", " & Codigo_Carteiro & ", " & Cd_Forma_Pgto & ", " & Replace(CStr(CDbl(Vl_Total)), ",", ".") & ")")
                    Catch ex As Exception
                        Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                    End Try
                    'variaveis que recebem as regras de vencimento
                    Nr_Padrao_Dia_Vencimento = (.Fields.Item("NR_DIA_PADRAO_VENCIMENTO").Value)
                    Dim Nr_Padrao_Gerar_Titulo_Tef As Int64 = (.Fields.Item("NR_PADRAO_GERAR_FINANCEIRO_TEF").Value)
                    ' NR_DIA_PADRAO_DA_VIRADA is the day of the month used by the virada rule. In
                    ' the form-default and plain-offset date paths of the instalment loop, a login
                    ' date past this day moves the due date one month ahead.
                    Nr_Padrao_Dia_Da_Virada = (.Fields.Item("NR_DIA_PADRAO_DA_VIRADA").Value)

                    'SE A DATA DE VENCIMENTO DA FORMA DE PAGAMENTO NÃO FOR UM NÚMERO, ATRIBUI ZERO.
                    If IsNumeric(Nr_Padrao_Dia_Vencimento) = False Then
                        Nr_Padrao_Dia_Vencimento = 0
                    End If

                    If IsNumeric(Nr_Padrao_Dia_Da_Virada) = False Then
                        Nr_Padrao_Dia_Da_Virada = 0
                    End If
                    ' Cash-book stage, run when the payment form has X_CAIXA_DIARIO set. It writes
                    ' entries into TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS. When a
                    ' service account code is configured, the sale is split into a service entry
                    ' and a material entry; otherwise one entry covers the whole sale.
                    If .Fields.Item("X_CAIXA_DIARIO").Value = True Then

                        Bd_Msg = "Aguarde... Gerando Dados Financeiro - Caixa Diário."
                        Atualizar_Menu_Status(Bd_Msg)

                        ' Codigo_Conta_CTB_Servico is a shared value. The split by X_SERVICO
                        ' happens only when it is numeric, and it and Codigo_Conta_CTB_Material
                        ' then become the entry accounts.
                        If IsNumeric(Codigo_Conta_CTB_Servico) = True Then

                            Dim Rst_Servicos As New ADODB.Recordset
                            ' Per-type totals, each staying 0 when the sale has no item of that
                            ' type.
                            Dim Vl_Total_CTB_Servico As Decimal = 0
                            Dim Vl_Total_CTB_Material As Decimal = 0
                            'PESQUISA SE O PDV EXISTE NA TABELA TBL_PDV_ITENS
                            With Rst_Servicos
                                .ActiveConnection = cnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                                ' Net value per item type: VL_TOTAL plus item and prorated
                                ' surcharges, minus item and prorated discounts, summed over items
                                ' not cancelled and grouped by X_SERVICO. Example: service items
                                ' netting 80 and 20 and material items netting 150 give the rows
                                ' (True, 100) and (False, 150).
                                Frases_Sql_Confg_FPG = "SELECT X_SERVICO, SUM(VL_TOTAL + VL_ACRESCIMO_ITEM + VL_ACRESCIMO_RATEADO - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) AS VL_TOTAL " & _
                                                        "FROM DBO.TBL_PDV_ITENS " & _
                                                        "WHERE X_CANCELADO = 0 AND CD_PDV = " & Cd_Pdv & " GROUP BY X_SERVICO"
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Servicos, Frases_Sql_Confg_FPG)
                                Frases_Sql_Confg_FPG = String.Empty
                                If .RecordCount > 0 Then
                                    ' Each row fills one of the two totals according to its
                                    ' X_SERVICO flag. The grouping yields at most one row per flag
                                    ' value, so each total is set at most once.
                                    While Not .EOF
                                        If .Fields.Item("X_SERVICO").Value = True Then
                                            ' Format rounds the sum to two decimals and the text
                                            ' is converted back into the Decimal, e.g. 1234.567
                                            ' becomes 1234.57.
                                            Vl_Total_CTB_Servico = Format(CDbl(.Fields.Item("VL_TOTAL").Value), "#,##0.00")
                                        ElseIf .Fields.Item("X_SERVICO").Value = False Then
                                            Vl_Total_CTB_Material = Format(CDbl(.Fields.Item("VL_TOTAL").Value), "#,##0.00")
                                        End If
                                        .MoveNext()
                                    End While

                                    ' Shared by the two entries below. It holds the key of
                                    ' whichever entry was written last.
                                    Dim Cd_Lancamento_Atual As String = String.Empty

                                    ' Only a positive service total creates a service entry, so a
                                    ' sale with only material items writes just the material
                                    ' entry.
                                    If CDbl(Vl_Total_CTB_Servico) > 0 Then
                                        ' The entry is built with INSERT ... SELECT from
                                        ' SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV
                                        ' for this sale. That view supplies the document number,
                                        ' DT_LANCAMENTO for all four date columns, and here also
                                        ' CD_EMPRESA and CD_FILIAL. The value's decimal comma is
                                        ' replaced by a dot, and CD_ORIGEM_DADOS is the fixed 17
                                        ' that every insert in this method uses.
                                        Vl_Total_CTB_Servico = CDbl(Vl_Total_CTB_Servico)

                                        'INSERI OS LANÇAMENTOS REFERENTE A CONTA DE SERVIÇO 

                                        cnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                                        "(CD_ENTIDADE, " & _
                                                        "     CD_PDV, " & _
                                                        "     CD_CONTA_ENTRADA, " & _
                                                        "     CD_EMPRESA, " & _
                                                        "     CD_FILIAL, " & _
                                                        "     CD_CONTA_CORRENTE, " & _
                                                        "     CD_USUARIO, " & _
                                                        "     CD_USUARIOAT, " & _
                                                        "     CD_HISTORICO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     DT_CONTABIL, " & _
                                                        "     DT_CADASTRO, " & _
                                                        "     DT_ATUALIZACAO, " & _
                                                        "     DS_REFERENTE, " & _
                                                        "     NR_DOCUMENTO, " & _
                                                        "     VL_ENTRADA, " & _
                                                        "     CD_ORIGEM_DADOS) " & _
                                                        "SELECT " & _
                                                        "    " & Cd_Cliente & ", " & _
                                                        "     CD_PDV, " & _
                                                        "     " & Codigo_Conta_CTB_Servico & ", " & _
                                                        "   CD_EMPRESA, " & _
                                                        "      CD_FILIAL, " & _
                                                        "     " & Codigo_Conta_Corrente & ", " & _
                                                        "     " & Codigo_Usuario & ", " & _
                                                        "    " & Codigo_Usuario & ", " & _
                                                        "     " & Codigo_Hitorico & ", " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "   DT_LANCAMENTO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     'VENDA SERVIÇO PDV', " & _
                                                        "   NR_DOCUMENTO, " & _
                                                        "" & Replace(CStr(Vl_Total_CTB_Servico), ",", ".") & ", " & _
                                                        "   17 " & _
                                                        "FROM DBO.SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV " & _
                                                        "WHERE CD_PDV = " & Cd_Pdv)

                                        ' Busca_Identity is called right after the insert to get
                                        ' the new entry's key. The code relies on no other insert
                                        ' into that table happening in between, so this call must
                                        ' stay directly after the INSERT.
                                        Cd_Lancamento_Atual = CStr(Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS"))

                                        ' X_Contabilizar is a shared setting. When it is set, the
                                        ' new entry is posted through SP_CONTABIL_CONTABILIZAR
                                        ' with the entry key and the branch code; the other three
                                        ' arguments are fixed values.
                                        If X_Contabilizar Then
                                            cnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cd_Lancamento_Atual & ", 3, " & Cd_Filial & ", 1, 1")
                                        End If
                                        ' Gera_Desdobramento_Automatico runs for each new entry,
                                        ' whether or not it was posted above. CInt requires the
                                        ' key to fit in an Integer.
                                        Gera_Desdobramento_Automatico(Me, CInt(Cd_Lancamento_Atual))
                                    End If

                                    ' Material entry, written only for a positive material total,
                                    ' so a sale with only service items gets just the service
                                    ' entry.
                                    If CDbl(Vl_Total_CTB_Material) > 0 Then
                                        ' Same steps as the service entry, with three differences:
                                        ' Codigo_Conta_CTB_Material is the account, the text is
                                        ' "VENDA MATERIAL PDV", and CD_EMPRESA and CD_FILIAL come
                                        ' from the dictionary values instead of the view.
                                        Vl_Total_CTB_Material = CDbl(Vl_Total_CTB_Material)

                                        'INSERI OS LANÇAMENTOS REFERENTE A CONTA DE MATERIAL 

                                        cnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                                        "(CD_ENTIDADE, " & _
                                                        "     CD_PDV, " & _
                                                        "     CD_CONTA_ENTRADA, " & _
                                                        "     CD_EMPRESA, " & _
                                                        "     CD_FILIAL, " & _
                                                        "     CD_CONTA_CORRENTE, " & _
                                                        "     CD_USUARIO, " & _
                                                        "     CD_USUARIOAT, " & _
                                                        "     CD_HISTORICO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     DT_CONTABIL, " & _
                                                        "     DT_CADASTRO, " & _
                                                        "     DT_ATUALIZACAO, " & _
                                                        "     DS_REFERENTE, " & _
                                                        "     NR_DOCUMENTO, " & _
                                                        "     VL_ENTRADA, " & _
                                                        "     CD_ORIGEM_DADOS) " & _
                                                        "SELECT " & _
                                                        "    " & Cd_Cliente & ", " & _
                                                        "     CD_PDV, " & _
                                                        "     " & Codigo_Conta_CTB_Material & ", " & _
                                                        "     " & Cd_Empresa & ", " & _
                                                        "     " & Cd_Filial & ", " & _
                                                        "     " & Codigo_Conta_Corrente & ", " & _
                                                        "     " & Codigo_Usuario & ", " & _
                                                        "     " & Codigo_Usuario & ", " & _
                                                        "     " & Codigo_Hitorico & ", " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     DT_LANCAMENTO, " & _
                                                        "     'VENDA MATERIAL PDV', " & _
                                                        "     NR_DOCUMENTO, " & _
                                                        "     " & Replace(CStr(Vl_Total_CTB_Material), ",", ".") & ", " & _
                                                        "   17 " & _
                                                        "FROM DBO.SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV " & _
                                                        "WHERE CD_PDV = " & Cd_Pdv)

                                        ' As above, the key is read right after this insert and
                                        ' before any other write to the table.
                                        Cd_Lancamento_Atual = CStr(Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS"))

                                        If X_Contabilizar Then
                                            ' Same posting call as for the service entry, with
                                            ' this entry's key.
                                            cnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cd_Lancamento_Atual & ", 3, " & Cd_Filial & ", 1, 1")
                                        End If
                                        Gera_Desdobramento_Automatico(Me, CInt(Cd_Lancamento_Atual))
                                    End If
                                End If
                                ' Closed whether or not the grouping query returned rows. It is
                                ' opened only inside the service-account branch.
                                .Close()
                            End With
                        Else
                            ' Without a service account code, one entry covers the whole sale. It
                            ' uses account Codigo_Conta_CTB, the text "VENDA PDV" and the
                            ' dictionary total before any TEF deduction, with its decimal comma
                            ' turned into a dot, e.g. 250,75 becomes 250.75. The view again
                            ' supplies the document number and dates.
                            cnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
                                            "(CD_ENTIDADE, " & _
                                            "     CD_PDV, " & _
                                            "     CD_CONTA_ENTRADA, " & _
                                            "     CD_EMPRESA, " & _
                                            "     CD_FILIAL, " & _
                                            "     CD_CONTA_CORRENTE, " & _
                                            "     CD_USUARIO, " & _
                                            "     CD_USUARIOAT, " & _
                                            "     CD_HISTORICO, " & _
                                            "     DT_LANCAMENTO, " & _
                                            "     DT_CONTABIL, " & _
                                            "     DT_CADASTRO, " & _
                                            "     DT_ATUALIZACAO, " & _
                                            "     DS_REFERENTE, " & _
                                            "     NR_DOCUMENTO, " & _
                                            "     VL_ENTRADA, " & _
                                            "     CD_ORIGEM_DADOS) " & _
                                            "SELECT " & _
                                            "    " & Cd_Cliente & ", " & _
                                            "     CD_PDV, " & _
                                            "     " & Codigo_Conta_CTB & ", " & _
                                            "     " & Cd_Empresa & ", " & _
                                            "     " & Cd_Filial & ", " & _
                                            "     " & Codigo_Conta_Corrente & ", " & _
                                            "     " & Codigo_Usuario & ", " & _
                                            "     " & Codigo_Usuario & ", " & _
                                            "     " & Codigo_Hitorico & ", " & _
                                            "     DT_LANCAMENTO, " & _
                                            "     DT_LANCAMENTO, " & _
                                            "     DT_LANCAMENTO, " & _
                                            "     DT_LANCAMENTO, " & _
                                            "     'VENDA PDV', " & _
                                            "     NR_DOCUMENTO, " & _
                                            "     " & Replace(CStr(CDbl(Vl_Total)), ",", ".") & ", " & _
                                            "   17 " & _
                                            "FROM DBO.SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV " & _
                                            "WHERE CD_PDV = " & Cd_Pdv)
                            Dim Cd_Lancamento_Atual As String = String.Empty

                            ' Key of the entry just written, read before posting and desdobramento
                            ' as in the split branch.
                            Cd_Lancamento_Atual = CStr(Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS"))

                            If X_Contabilizar Then
                                cnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cd_Lancamento_Atual & ", 3, " & Cd_Filial & ", 1, 1")
                            End If
                            Gera_Desdobramento_Automatico(Me, CInt(Cd_Lancamento_Atual))

                        End If
                    End If
                    'SE FOR CONTAS A RECEBER SELECIONADO 
                    If .Fields.Item("X_CONTAS_ARECEBER").Value = True Then
                        'CRIAR TARIFAS REFERENTE ADMINISTRADORAS TEFs

                        'CARREGA AS TARIFAS DA EMPRESA
                        Call Carregar_Contas_Tarifas_Empresa(Cd_Empresa)

                        'VERIFICA SE O CADASTRO DAS FORMAS DE PAGAMENTO COBRA TEF DO RECEBIMENTO
                        If .Fields.Item("X_TEF").Value = True Then
                            'CAPTURA O CADASTRO DO CLIENTE(CONTA COR.)DA FORMA DE PAGAMENTO	
                            If IsDBNull(.Fields.Item("CD_ENTIDADE_TEF").Value) = False Then
                                ' Receivable stage, run for X_CONTAS_ARECEBER. After the company's
                                ' tariff accounts are loaded, a TEF form (X_TEF, or failing that
                                ' X_TEF_POS) makes the TEF entity the customer when
                                ' CD_ENTIDADE_TEF is not null. This new Cd_Cliente is also used
                                ' for the credit limit and the virada day below.
                                Cd_Cliente = (.Fields.Item("CD_ENTIDADE_TEF").Value)
                            End If

                            '#############################################################################################
                            '!!!!!!!!!!!!!!!!!!!!! O VALOR DO CAMPO TaxaAdm É CALCULADO DENTRO DESSA FUNÇÃO !!!!!!!!!!!!
                            '#############################################################################################
                            'CRIANDO TARIFA REFERENTE A ADMINISTRADORA TEF(TAXA ADM)
                            If CDbl(.Fields.Item("PR_ADMINISTRADORA_TEF").Value) > 0 Then
                                ' A positive PR_ADMINISTRADORA_TEF first creates the tariff record
                                ' through Gera_Financeiro_Tarifa_TEF. The percentage is then taken
                                ' off Vl_Total, so the receivable excludes it. Example: a total of
                                ' 200 at rate 2.5 gives 200 - (2.5 * 200 / 100) = 195, stored back
                                ' into the text variable.
                                Call Gera_Financeiro_Tarifa_TEF(.Fields.Item("PR_ADMINISTRADORA_TEF").Value, list, Cd_Pdv)
                                'VARIAVEL utilizada para gerar o contas a receber não cobrando a tarifa
                                Vl_Total = Vl_Total - ((.Fields.Item("PR_ADMINISTRADORA_TEF").Value * CDbl(Vl_Total)) / 100)
                            End If

                            'SE FOR TEF verifica se o cadastro da formas de pagamento cobra TEF POS do recebimento
                        ElseIf .Fields.Item("X_TEF_POS").Value = True Then
                            'CAPTURA O CADASTRO DO CLIENTE(CONTA COR.)DA FORMA DE PAGAMENTO	
                            If IsDBNull(.Fields.Item("CD_ENTIDADE_TEF").Value) = False Then
                                ' Reached only when X_TEF is not set; it applies the same entity
                                ' swap and rate deduction for X_TEF_POS. When both flags are set
                                ' only the X_TEF branch runs, so the rate is deducted once.
                                Cd_Cliente = (.Fields.Item("CD_ENTIDADE_TEF").Value)
                            End If

                            '#############################################################################################
                            '!!!!!!!!!!!!!!!!!!!!! O VALOR DO CAMPO TaxaAdm É CALCULADO DENTRO DESSA FUNÇÃO !!!!!!!!!!!!
                            '#############################################################################################
                            'CRIANDO TARIFA REFERENTE A ADMINISTRADORA TEF POS(TAXA ADM)
                            If CDbl(.Fields.Item("PR_ADMINISTRADORA_TEF").Value) > 0 Then
                                Call Gera_Financeiro_Tarifa_TEF(.Fields.Item("PR_ADMINISTRADORA_TEF").Value, list, Cd_Pdv)
                                'VARIAVEL utilizada para gerar o contas a receber não cobrando a tarifa
                                Vl_Total = Vl_Total - ((.Fields.Item("PR_ADMINISTRADORA_TEF").Value * CDbl(Vl_Total)) / 100)
                            End If
                        End If

                        'VALIDA SE NO DOCUMENTO NÃO ESTA SEM VALOR
                        Dim Documento_Sem_Valor As Double = CDbl(Vl_Total)

                        ' This check comes before the title insert, so a zero total writes no
                        ' title. Exit Sub skips the "Pronto." status.
                        If Documento_Sem_Valor = 0 Then
                            MsgBox("VALOR TOTAL IGUAL A ZERO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                            .Close()
                            Rst_Confg_FPG = Nothing
                            Exit Sub
                        End If

                        Dim Data As DateTime
                        'VARIAVEL ONDE VAI LEVAR A NOVA DATA DE VENCIMENTO
                        Dim Dt_Prox_Envio As DateTime

                        Dim Cd_Lancamento_Contas_Receber As Long = 0

                        'NOVO CONTAS A RECEBER
                        'PROCURO A DATA DO SERVIDOR
                        Bd_Msg = "Aguarde... Buscando Data Calculando Vencimento Parcelas."
                        Atualizar_Menu_Status(Bd_Msg)

                        Dim Dta As DateTime
                        ' Dta is the server date, fetched once here. Each instalment's due date
                        ' starts from it plus that instalment's NR_DIAS, so all instalments share
                        ' one base date. The virada tests compare Dt_Servidor_Login instead.
                        Dta = Busca_DataHora_Servidor(1)

                        Dim Rst_Carteira As New ADODB.Recordset
                        Rst_Carteira.ActiveConnection = cnBanco
                        Rst_Carteira.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        With Rst_Carteira
                            ' For this sale, the view gives the sale key, launch date, document
                            ' number, seller, covenant company, staff code, DS_ESPECIE and an
                            ' optional automatic history code. WITH (NOLOCK) reads without waiting
                            ' on locks. Its CD_VENDEDOR is not used; the title's seller comes from
                            ' the dictionary.
                            Frases_Sql_Confg_FPG = "SELECT CD_PDV, DT_LANCAMENTO, NR_DOCUMENTO, CD_VENDEDOR, CD_EMPRESA_CONVENIO, CD_FUNCIONARIO, DS_ESPECIE, CD_HISTORICO_CR_AUTOMATICO FROM DBO.SEL_GERA_TITULOS_ARECEBER_PDV WITH (NOLOCK) WHERE CD_PDV = " & Cd_Pdv
                            .Open(Frases_Sql_Confg_FPG, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            Frases_Sql_Confg_FPG = String.Empty
                            ' When the view has no row for this sale, no title is added and
                            ' Cd_Lancamento_Contas_Receber stays 0. The credit limit and the
                            ' instalments below are skipped for that 0.
                            If .RecordCount > 0 Then
                                Dim Contas_Receber_Diretos As New ADODB.RecordsetClass

                                Bd_Msg = "Aguarde... Gerando Dados Financeiro - Contas a Receber."
                                Atualizar_Menu_Status(Bd_Msg)

                                With Contas_Receber_Diretos
                                    .ActiveConnection = cnBanco
                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                    ' The query filters on CD_LANCAMENTO = 0 and is opened only so
                                    ' that AddNew gets the table's columns. No fetched row is
                                    ' read, and the single added row becomes the new title.
                                    Frases_Sql_Confg_FPG = "SELECT CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_FUNCIONARIO, CD_PDV, CD_CONVENIO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_HISTORICO, CD_USUARIO, CD_USUARIOAT, " & _
                                                            "DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, CD_VENDEDOR, DS_ESPECIE, VL_TITULO, CD_LANCAMENTO, CD_ORIGEM_DADOS " & _
                                                            "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WITH (NOLOCK) WHERE (CD_LANCAMENTO = 0)"
                                    .Open(Frases_Sql_Confg_FPG, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                    Frases_Sql_Confg_FPG = String.Empty
                                    .AddNew()

                                    ' The title takes values from three sources: the dictionary
                                    ' codes (company, branch, seller), values worked out in this
                                    ' method (customer, carteira, payment form, reduced total) and
                                    ' the view row (sale key, dates, document number, DS_ESPECIE).
                                    ' NR_PARCELAS is written as 1, and CD_ORIGEM_DADOS as the same
                                    ' 17 used by the cash-book entries.
                                    .Fields.Item("CD_EMPRESA").Value = Cd_Empresa
                                    .Fields.Item("CD_FILIAL").Value = Cd_Filial
                                    .Fields.Item("CD_CLIENTE").Value = Cd_Cliente
                                    .Fields.Item("CD_PDV").Value = Rst_Carteira.Fields.Item("CD_PDV").Value
                                    .Fields.Item("CD_CARTEIRA").Value = Codigo_Carteiro
                                    .Fields.Item("CD_FORMA_PAGAMENTO").Value = Cd_Forma_Pgto
                                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                                    .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                                    .Fields.Item("DT_EMISSAO").Value = Rst_Carteira.Fields.Item("DT_LANCAMENTO").Value
                                    .Fields.Item("DT_LANCAMENTO").Value = Rst_Carteira.Fields.Item("DT_LANCAMENTO").Value
                                    .Fields.Item("NR_PARCELAS").Value = 1
                                    .Fields.Item("DS_OBS").Value = "VENDA PDV"
                                    .Fields.Item("NR_DOCUMENTO").Value = Rst_Carteira.Fields.Item("NR_DOCUMENTO").Value
                                    .Fields.Item("CD_VENDEDOR").Value = Cd_Vendedor
                                    .Fields.Item("DS_ESPECIE").Value = Rst_Carteira.Fields.Item("DS_ESPECIE").Value
                                    ' The title value is the total after any TEF deduction but
                                    ' before the Pr_Adicional_Parcelas increase, which is applied
                                    ' later to the instalments only. Example: 200 with a 2.5 rate
                                    ' gives a title of 195.
                                    .Fields.Item("VL_TITULO").Value = CDbl(Vl_Total)
                                    .Fields.Item("CD_ORIGEM_DADOS").Value = 17
                                    ' A non-numeric staff code is stored as null instead of being
                                    ' copied. A non-numeric history code, below, is simply not
                                    ' set.
                                    If IsNumeric(Rst_Carteira.Fields.Item("CD_FUNCIONARIO").Value) Then
                                        .Fields.Item("CD_FUNCIONARIO").Value = Rst_Carteira.Fields.Item("CD_FUNCIONARIO").Value
                                    Else
                                        .Fields.Item("CD_FUNCIONARIO").Value = DBNull.Value
                                    End If
                                    If IsNumeric(Rst_Carteira.Fields.Item("CD_EMPRESA_CONVENIO").Value) Then
                                        ' A numeric covenant company replaces the customer on the
                                        ' title only. Cd_Cliente itself stays the same, so the
                                        ' credit-limit call below still receives the sale customer
                                        ' or the TEF entity.
                                        .Fields.Item("CD_CLIENTE").Value = Rst_Carteira.Fields.Item("CD_EMPRESA_CONVENIO").Value
                                    End If

                                    If IsNumeric(Rst_Carteira.Fields.Item("CD_HISTORICO_CR_AUTOMATICO").Value) Then
                                        .Fields.Item("CD_HISTORICO").Value = Rst_Carteira.Fields.Item("CD_HISTORICO_CR_AUTOMATICO").Value
                                    End If

                                    ' Update writes the new row. The code then reads CD_LANCAMENTO
                                    ' from the same record and uses it as the title key for the
                                    ' credit limit and every instalment row, so the read has to
                                    ' come before Close.
                                    .Update()
                                    'BUSCA O NUMERO DO TITULO 
                                    Cd_Lancamento_Contas_Receber = (.Fields.Item("CD_LANCAMENTO").Value)

                                    .Close()
                                End With

                            End If
                            ' The view recordset is closed whether or not a title was written.
                            Rst_Carteira.Close()
                            Rst_Carteira = Nothing
                        End With

                        ' Runs only when a title was written; Cd_Lancamento_Contas_Receber is 0
                        ' otherwise.
                        If Cd_Lancamento_Contas_Receber > 0 Then
                            Bd_Msg = "Aguarde... Gerando Limite De Crédito."
                            Atualizar_Menu_Status(Bd_Msg)
                            ' SP_GERA_LIMITE_CREDITO receives the title key, the user and
                            ' Cd_Cliente; the other three arguments are fixed values.
                            cnBanco.Execute("SP_GERA_LIMITE_CREDITO " & Cd_Lancamento_Contas_Receber & ", 5, 0, 0, " & Codigo_Usuario & ", " & Cd_Cliente)
                        End If

                        Dim Vl_Adicional_Parcelas As String = ""
                        Dim Pr_Adicional_Parcelas As String = ""

                        Dim Verificar As String
                        Dim Correcao_titulo As Double = 0

                        ' NR_METODO_TITULOS_VENCIDO_FIM_SEMANA holds the payment form's weekend
                        ' setting. It is read once and passed unchanged to
                        ' Calcula_Vencimento_Titulo_Fim_Semana for each instalment.
                        Verificar = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_Forma_Pgto, "", "")

                        If IsNumeric(Verificar) = False Then
                            ' A non-numeric setting is replaced by "0" before it reaches the
                            ' weekend calculation.
                            Verificar = "0"
                        End If

                        Bd_Msg = "Aguarde... Pesquisando Configurações Da Forma De Pagamento."
                        Atualizar_Menu_Status(Bd_Msg)
                        'BUSCA DADOS PARA AJUSTAR PARCELAS
                        Dim Rst_Carteira_Correcao As New ADODB.Recordset
                        With Rst_Carteira_Correcao
                            .ActiveConnection = cnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' VL_ADICIONAL_PARCELAS is a fixed amount added to every instalment
                            ' value. PR_ADICIONAL_PARCELAS is a percentage added to the amount
                            ' that gets split. Either stays at its starting value when the form
                            ' has no row here.
                            Frases_Sql_Confg_FPG = "SELECT " & _
                                                    "VL_ADICIONAL_PARCELAS, " & _
                                                    "PR_ADICIONAL_PARCELAS " & _
                                                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                                                    "WHERE (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pgto & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Carteira_Correcao, Frases_Sql_Confg_FPG)
                            Frases_Sql_Confg_FPG = String.Empty

                            If .RecordCount > 0 Then
                                Vl_Adicional_Parcelas = (.Fields.Item("VL_ADICIONAL_PARCELAS").Value)
                                Pr_Adicional_Parcelas = (.Fields.Item("PR_ADICIONAL_PARCELAS").Value)
                            End If
                            Rst_Carteira_Correcao.Close()
                            Rst_Carteira_Correcao = Nothing
                        End With

                        ' Non-numeric values become "0" on this line and the next, so the CDbl
                        ' call and the instalment sum below cannot fail on them.
                        If IsNumeric(Vl_Adicional_Parcelas) = False Then
                            Vl_Adicional_Parcelas = "0"
                        End If
                        If IsNumeric(Pr_Adicional_Parcelas) = False Then Pr_Adicional_Parcelas = "0"

                        'Calculo das parcelas
                        If CDbl(Pr_Adicional_Parcelas) > 0 Then Documento_Sem_Valor = (Documento_Sem_Valor + ((Documento_Sem_Valor * CDbl(Pr_Adicional_Parcelas)) / 100))

                        ' Documento_Sem_Valor now holds the amount to split: the reduced total
                        ' plus Pr_Adicional_Parcelas percent of it, e.g. 195 at 10% becomes 214.5.
                        ' Calculo_Pio is the one-cent adjustment that each instalment may receive
                        ' to absorb rounding.
                        Dim Calculo_Pio As Double = 0

                        Dim Rst_Cr_Parcelas As New ADODB.Recordset
                        Dim Frases_Sql_Cr_Parcelas As String = ""
                        With Rst_Cr_Parcelas
                            .ActiveConnection = cnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' Each row of TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS is one instalment.
                            ' CD_ITEM becomes its NR_PARCELA and NR_DIAS the days added to the
                            ' server date. The row count decides how many instalments the amount
                            ' is split into.
                            Frases_Sql_Cr_Parcelas = "SELECT CD_ITEM, " & _
                                                     "NR_DIAS " & _
                                                     "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " & _
                                                     "WHERE (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pgto & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Cr_Parcelas, Frases_Sql_Cr_Parcelas)

                            Frases_Sql_Cr_Parcelas = String.Empty
                            ' Instalments are generated only when the form has day rows and a
                            ' title was created. Otherwise no instalment rows are written, even if
                            ' a title exists.
                            If .RecordCount > 0 AndAlso Cd_Lancamento_Contas_Receber > 0 Then
                                Dim Parcela_Soma As Double = 0

                                If Documento_Sem_Valor > 0 Then
                                    ' Even share rounded to cents: 100 split over 3 rows gives
                                    ' 33.33.
                                    Parcela_Soma = Format(CDbl(Documento_Sem_Valor / Rst_Cr_Parcelas.RecordCount), "0.00")
                                    ' Keeps at most two decimals by cutting the text of
                                    ' Parcela_Soma two characters after the comma position found
                                    ' in its Standard format. Example: 1234.57 has Standard text
                                    ' "1.234,57" with the comma at position 6, so the first 8
                                    ' characters of "1234,57" are kept. This relies on a culture
                                    ' whose decimal separator is a comma.
                                    Parcela_Soma = Strings.Left(Parcela_Soma, InStr(1, Format(Parcela_Soma, "Standard"), ",", vbBinaryCompare) + 2)
                                    ' Correcao_titulo becomes the leftover in whole cents: 100 - 3
                                    ' * 33.33 = 0.01, and times 100 gives 1. A negative value
                                    ' means the shares overshoot, e.g. 200 over 3 gives 66.67
                                    ' each, 200 - 200.01 = -0.01, so -1.
                                    Correcao_titulo = Format(CDbl((Documento_Sem_Valor - (Parcela_Soma * Rst_Cr_Parcelas.RecordCount))), "0.00")
                                    Correcao_titulo = Int(Correcao_titulo * 100)
                                End If
                                ' A share of zero or less, for example from an amount that is not
                                ' positive, skips the loop and shows the message in the Else
                                ' instead.
                                If Parcela_Soma > 0 Then

                                    'VENCIMENTOS DA FORMA DE PAGAMENTO
                                    Dim Dia_Vencimento As String = "0"
                                    'validar o melhor dia para pagar a parcela, neste caso utilizar como base a carteira do cliente
                                    Dim Validar_Melhor_Dia As String = Busca_Campo_Tabela("", Me.Name, "X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO", "TBL_PDV_CONFIGURACOES", "CD_FILIAL = " & Cd_Filial, "", "")
                                    ' The customer's best day comes from Calcula_Melhor_Dia using
                                    ' the original customer code from the dictionary, not the TEF
                                    ' entity. It is formatted to two digits so that the later text
                                    ' comparison with the month's last day works: "05" > "30" is
                                    ' False, whereas "5" > "30" would be True.
                                    Dim Dia_Vencimento_PDV As String = Format(CDbl(Funcoes.Calcula_Melhor_Dia(CStr(CLng(list.Item("CD_CLIENTE"))))), "00")
                                    'verificar o melhor dia para a forma de pagamento, neste caso vai validar o campo vl_padrao_parcelas_libradas que tem na forma de pagamento
                                    'e com o valor do vl_padrao_parcelas_libradas fica dividido sendo assim o dia de pagamento da parcelas, se o valor q tem na venda superar o valor do vl_padrao_parcelas_libradas
                                    'vai passar pra o proximo mes.
                                    If CBool(Validar_Melhor_Dia) Then
                                        ' When X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO is set for the
                                        ' branch, this call gets the payment form, its default day
                                        ' and the customer day once, before the loop. The
                                        ' customer's virada day is then computed from Cd_Cliente,
                                        ' which may be the TEF entity, and also formatted to two
                                        ' digits.
                                        Call Calcula_Melhor_Dia_Forma_Pagamento_Com_Valor(Cd_Forma_Pgto, Nr_Padrao_Dia_Vencimento, Dia_Vencimento_PDV)
                                    End If

                                    'validará o dia da virada do cliente
                                    Dim Dia_Da_Virada As String = Format(CDbl(Calcula_Melhor_Dia_da_Virada(Cd_Cliente)), "00")

                                    'GERANDO PARCELAS
                                    While Not .EOF
                                        'sabendo que o vencimento padrão não é zero, usará o dia do cliente para fazer a verificação se é menor que o parametrizado na forma de pagamento
                                        'para pagamento ou se é maior que o parametrizado
                                        If CBool(Validar_Melhor_Dia) Then
                                            ' Picks the due-date rule for each instalment. With
                                            ' the best-day setting on, a form default day wins,
                                            ' then the customer day, then the plain offset. With
                                            ' it off, the customer day wins, then the form default
                                            ' day, then the plain offset. The tests compare text
                                            ' against "00", so "0" counts as unset and "15" as
                                            ' set.
                                            If Nr_Padrao_Dia_Vencimento > "00" Then
                                                Bd_Msg = "Aguarde... Calculando Data Vencimento Parcelas."
                                                Atualizar_Menu_Status(Bd_Msg)
                                                ' Form-default path: start from the server date plus
                                                ' this instalment's NR_DIAS, e.g. 10/03 plus 30 days
                                                ' gives 09/04.
                                                Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                If CDbl(Dia_Vencimento) > 0 Then
                                                    'define que mes é uma data de fim de semana
                                                    Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                    If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cd_Lancamento_Contas_Receber) = 1 Then
                                                        'titulos vencido do fim de semana
                                                        Data = CDate(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_VENCIMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO  = " & Cd_Lancamento_Contas_Receber & " AND NR_PARCELA = 1 ORDER BY DT_VENCIMENTO DESC", "", ""))
                                                    End If
                                                    'vencimento vai usar o mes, pois já foi feito a verificação para criar parcela pelo proximo mes
                                                    Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year

                                                    'se o dia que ele definir não estiver dentro do mes.
                                                    'exemplo: ele escolhe no cadastro do cliente que o melhor dia é o dia 31 (más), meses que não tem esse dia = ao dia 31, mudara para o ultimo dia do mes

                                                    If DateAndTime.Day(Dt_Prox_Envio) > CInt(Dia_Vencimento) Then
                                                        'comparação de data referente ao vencimento vencido do fim de semana
                                                        If Dt_Prox_Envio = Data Then
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio.AddYears(1)).Year
                                                            Data = CDate("01-01-1900")
                                                        Else
                                                            'mudar o mes e manter o dia
                                                            'passar o dia da forma de pagamento e mudar o mes pelo mes atual que estar no vencimento
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                        End If
                                                    ElseIf Month(Dt_Prox_Envio) <= Month(Dt_Prox_Envio) Then
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                    End If
                                                Else
                                                    If CDbl(Nr_Padrao_Dia_Vencimento) > 0 Then
                                                        ' In February the default day is capped at the
                                                        ' month's length: a default of 30 gives 28, or 29 in
                                                        ' a leap year.
                                                        If CDate(Dt_Prox_Envio).Month = 2 Then
                                                            'se Nr_Padrao_Dia_Vencimento for maior que o ultimo dia do mes, então o sistema altera para 28 ou 29 ou 30 ou 31,depende do mes.
                                                            Dt_Prox_Envio = CStr(Math.Min(CInt(CDbl(Nr_Padrao_Dia_Vencimento)), System.DateTime.DaysInMonth(CDate(Dt_Prox_Envio).Year(), 2))) & "/" & CStr(CDate(Dt_Prox_Envio).Month()) & "/" & CStr(CDate(Dt_Prox_Envio).Year())
                                                        Else
                                                            ' Keeps the month and year of the shifted date and
                                                            ' replaces the day with the form's default day.
                                                            ' Example: 09/04 with default day 15 becomes 15/04.
                                                            ' A February date keeps the default day up to the
                                                            ' month's last day. The text is built day first and converted
                                                            ' back to DateTime, so it needs a day/month/year
                                                            ' culture.
                                                            Dt_Prox_Envio = Format(CDbl(Nr_Padrao_Dia_Vencimento), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Month()), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Year()), "0000")
                                                        End If
                                                    End If
                                                    'Se tem dia da virada n forma de pagamento, formata data:
                                                    'Mesmo mes e ano que o forma de pagamento,
                                                    'dia conforme cadastro cliente
                                                    If CDbl(Nr_Padrao_Dia_Da_Virada) > 0 Then
                                                        ' Virada rule: when the login date's day is past the
                                                        ' form's virada day, the due date moves one month,
                                                        ' e.g. a login on the 25th with virada 20 turns
                                                        ' 15/04 into 15/05. The "dd" text is converted for
                                                        ' the numeric comparison, so "05" counts as 5.
                                                        If Format(CDate(Dt_Servidor_Login), "dd") > CDbl(Nr_Padrao_Dia_Da_Virada) Then
                                                            Dt_Prox_Envio = Dt_Prox_Envio.AddMonths(1)
                                                        End If
                                                    End If
                                                End If
                                                ' Spreads the leftover cents over the first
                                                ' instalments. AbsolutePosition is 1 for the first
                                                ' row, so with 1 cent left only the first instalment
                                                ' gets +0.01 (33.34, 33.33, 33.33, summing to 100).
                                                ' With -1, only the first gets -0.01 (66.66, 66.67,
                                                ' 66.67, summing to 200). With no leftover,
                                                ' Calculo_Pio stays at its starting 0.
                                                If Correcao_titulo > 0 Then
                                                    If (Correcao_titulo >= .AbsolutePosition) Then
                                                        Calculo_Pio = 0.01
                                                    Else
                                                        Calculo_Pio = 0
                                                    End If
                                                ElseIf Correcao_titulo < 0 Then
                                                    If (Correcao_titulo * -1) >= .AbsolutePosition Then
                                                        Calculo_Pio = -0.01
                                                    Else
                                                        Calculo_Pio = 0
                                                    End If
                                                End If

                                                ' The payment form's weekend setting is applied
                                                ' last. Dt_Prox_Envio is handed over after every
                                                ' other adjustment and just before the insert that
                                                ' stores it.
                                                Call Calcula_Vencimento_Titulo_Fim_Semana(Me, Verificar, Cd_Forma_Pgto, Dt_Prox_Envio)

                                                ' Each instalment row stores the title key, the
                                                ' user, the carteira, CD_ITEM as the instalment
                                                ' number and the due date as yyyy/MM/dd text read by
                                                ' CONVERT style 102. Its value is Parcela_Soma plus
                                                ' the cent adjustment plus the fixed extra, with the
                                                ' decimal comma turned into a dot. Example: a 33.33
                                                ' share, 0.01 adjustment and 2 extra make a 35.34
                                                ' instalment.
                                                Bd_Msg = "Aguarde... Gerando Parcelas."
                                                Atualizar_Menu_Status(Bd_Msg)
                                                'parcelas.
                                                cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                                "    (CD_LANCAMENTO, " & _
                                                                "         CD_USUARIO, " & _
                                                                "         CD_USUARIOAT, " & _
                                                                "           CD_CARTEIRA, " & _
                                                                "              NR_PARCELA, " & _
                                                                "                 DT_VENCIMENTO, " & _
                                                                "                   VL_PARCELA) " & _
                                                                "VALUES " & _
                                                                "    (" & Cd_Lancamento_Contas_Receber & ", " & _
                                                                "  " & Codigo_Usuario & ", " & _
                                                                "   " & Codigo_Usuario & ", " & _
                                                                "  " & Codigo_Carteiro & ", " & _
                                                                "  " & .Fields.Item("Cd_Item").Value & ", " & _
                                                                "  CONVERT(DATETIME, '" & Format(Dt_Prox_Envio, "yyyy/MM/dd") & "',102), " & _
                                                                "" & Replace((Parcela_Soma + Calculo_Pio + Vl_Adicional_Parcelas), ",", ".") & ")")
                                                ' Each branch moves the cursor itself. A branch
                                                ' without MoveNext would keep the While on the same
                                                ' row forever.
                                                .MoveNext()
                                            ElseIf Dia_Vencimento_PDV > "00" Then
                                                'se o dia de vencimento do cliente for um número, ele irá entrar
                                                If IsNumeric(Dia_Vencimento_PDV) = True Then
                                                    If CDbl(Dia_Vencimento) > 0 Then
                                                        'define que mes é uma data de fim de semana
                                                        Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                        If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cd_Lancamento_Contas_Receber) = 1 Then
                                                            'titulos vencido do fim de semana
                                                            Data = CDate(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_VENCIMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO  = " & Cd_Lancamento_Contas_Receber & " AND NR_PARCELA = 1 ORDER BY DT_VENCIMENTO DESC", "", ""))
                                                        End If
                                                        'vencimento vai usar o mes, pois já foi feito a verificação para criar parcela pelo proximo mes
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year

                                                        'se o dia que ele definir não estiver dentro do mes.
                                                        'exemplo: ele escolhe no cadastro do cliente que o melhor dia é o dia 31 (más), meses que não tem esse dia = ao dia 31, mudara para o ultimo dia do mes

                                                        If DateAndTime.Day(Dt_Prox_Envio) > CInt(Dia_Vencimento) Then
                                                            'comparação de data referente ao vencimento vencido do fim de semana
                                                            If Dt_Prox_Envio = Data Then
                                                                Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio.AddYears(1)).Year
                                                                Data = CDate("01-01-1900")
                                                            Else
                                                                'mudar o mes e manter o dia
                                                                'passar o dia da forma de pagamento e mudar o mes pelo mes atual que estar no vencimento
                                                                Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                            End If
                                                        ElseIf Month(Dt_Prox_Envio) <= Month(Dt_Prox_Envio) Then
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                        End If
                                                    Else
                                                        ' Customer-day path: the offset date sets the month
                                                        ' and year, and the customer's day replaces its day,
                                                        ' capped at that month's length.
                                                        Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                        Dim Dia_Final As String = Dia_Vencimento_PDV
                                                        Dim Mes_Final As String = DatePart(DateInterval.Month, Dt_Prox_Envio)
                                                        Dim Ultimo_Dia_Mes As String = System.DateTime.DaysInMonth(CStr(DatePart(DateInterval.Year, Dt_Prox_Envio)), Mes_Final)
                                                        'se o dia escolhido não existir no mes, usa o ultimo dia do mes
                                                        If Dia_Final > Ultimo_Dia_Mes Then
                                                            ' Both values are two-digit text, so the text
                                                            ' comparison matches the numeric one: a customer day
                                                            ' of "31" in April is compared with "30" and capped
                                                            ' to 30.
                                                            Dia_Final = Ultimo_Dia_Mes
                                                        End If
                                                        If Correcao_titulo > 0 Then
                                                            If (Correcao_titulo >= .AbsolutePosition) Then
                                                                Calculo_Pio = 0.01
                                                            Else
                                                                Calculo_Pio = 0
                                                            End If
                                                        ElseIf Correcao_titulo < 0 Then
                                                            If (Correcao_titulo * -1) >= .AbsolutePosition Then
                                                                Calculo_Pio = -0.01
                                                            Else
                                                                Calculo_Pio = 0
                                                            End If
                                                        End If
                                                        ' Then the customer's virada day applies. With the
                                                        ' login day past it, the offset date moves one
                                                        ' month, and the date is rebuilt as dd/MM/yyyy from
                                                        ' the capped day and the moved month and year. The
                                                        ' cap above was computed for the month before that
                                                        ' move.
                                                        If CDbl(Dia_Da_Virada) > 0 Then
                                                            If Format(CDate(Dt_Servidor_Login), "dd") > CDbl(Dia_Da_Virada) Then
                                                                Dt_Prox_Envio = Dt_Prox_Envio.AddMonths(1)
                                                            End If
                                                        End If
                                                        'como já foi feito as verificações, usará o dia, o mes e o ano para formarem a data proxima do envio
                                                        Dt_Prox_Envio = Format(CDbl(Dia_Final), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Month()), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Year()), "0000")
                                                    End If

                                                    ' Same weekend step and insert as in the
                                                    ' form-default path.
                                                    Call Calcula_Vencimento_Titulo_Fim_Semana(Me, Verificar, Cd_Forma_Pgto, Dt_Prox_Envio)

                                                    Bd_Msg = "Aguarde... Gerando Parcelas."
                                                    Atualizar_Menu_Status(Bd_Msg)

                                                    'parcelas.
                                                    cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                                    "    (CD_LANCAMENTO, " & _
                                                                    "         CD_USUARIO, " & _
                                                                    "         CD_USUARIOAT, " & _
                                                                    "           CD_CARTEIRA, " & _
                                                                    "              NR_PARCELA, " & _
                                                                    "                 DT_VENCIMENTO, " & _
                                                                    "                   VL_PARCELA) " & _
                                                                    "VALUES " & _
                                                                    "    (" & Cd_Lancamento_Contas_Receber & ", " & _
                                                                    "  " & Codigo_Usuario & ", " & _
                                                                    "   " & Codigo_Usuario & ", " & _
                                                                    "  " & Codigo_Carteiro & ", " & _
                                                                    "  " & .Fields.Item("Cd_Item").Value & ", " & _
                                                                    "  CONVERT(DATETIME, '" & Format(Dt_Prox_Envio, "yyyy/MM/dd") & "',102), " & _
                                                                    "" & Replace((Parcela_Soma + Calculo_Pio + Vl_Adicional_Parcelas), ",", ".") & ")")
                                                End If
                                                ' Runs outside the IsNumeric test, so the cursor
                                                ' advances even when no instalment is written for
                                                ' this row.
                                                .MoveNext()
                                            Else
                                                ' Fallback with the best-day setting on: neither a
                                                ' form default day nor a customer day is above "00".
                                                If CDbl(Dia_Vencimento) > 0 Then
                                                    'define que mes é uma data de fim de semana
                                                    Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                    If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cd_Lancamento_Contas_Receber) = 1 Then
                                                        'titulos vencido do fim de semana
                                                        Data = CDate(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_VENCIMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO  = " & Cd_Lancamento_Contas_Receber & " AND NR_PARCELA = 1 ORDER BY DT_VENCIMENTO DESC", "", ""))
                                                    End If
                                                    'vencimento vai usar o mes, pois já foi feito a verificação para criar parcela pelo proximo mes
                                                    Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year

                                                    'se o dia que ele definir não estiver dentro do mes.
                                                    'exemplo: ele escolhe no cadastro do cliente que o melhor dia é o dia 31 (más), meses que não tem esse dia = ao dia 31, mudara para o ultimo dia do mes

                                                    If DateAndTime.Day(Dt_Prox_Envio) > CInt(Dia_Vencimento) Then
                                                        'comparação de data referente ao vencimento vencido do fim de semana
                                                        If Dt_Prox_Envio = Data Then
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio.AddYears(1)).Year
                                                            Data = CDate("01-01-1900")
                                                        Else
                                                            'mudar o mes e manter o dia
                                                            'passar o dia da forma de pagamento e mudar o mes pelo mes atual que estar no vencimento
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                        End If
                                                    ElseIf Month(Dt_Prox_Envio) <= Month(Dt_Prox_Envio) Then
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                    End If
                                                Else
                                                    Bd_Msg = "Aguarde... Calculando Data Vencimento Parcelas."
                                                    Atualizar_Menu_Status(Bd_Msg)
                                                    ' Plain offset: the server date plus NR_DIAS, e.g.
                                                    ' 10/03 plus 30 days gives 09/04. The form's virada
                                                    ' rule below may then move it one month.
                                                    Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                    If CDbl(Nr_Padrao_Dia_Vencimento) > 0 Then
                                                        ' Unlike the form-default path, a February date here
                                                        ' takes day 28 outright whenever a positive default
                                                        ' day is present.
                                                        If CDate(Dt_Prox_Envio).Month = 2 Then
                                                            'se Nr_Padrao_Dia_Vencimento for maior que o ultimo dia do mes, então o sistema altera para 28 ou 29 ou 30 ou 31,depende do mes.
                                                            Dt_Prox_Envio = "28" & "/" & CStr(CDate(Dt_Prox_Envio).Month()) & "/" & CStr(CDate(Dt_Prox_Envio).Year())
                                                        Else
                                                            Dt_Prox_Envio = Format(CDbl(Nr_Padrao_Dia_Vencimento), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Month()), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Year()), "0000")
                                                        End If
                                                    End If
                                                    If CDbl(Nr_Padrao_Dia_Da_Virada) > 0 Then
                                                        If Format(CDate(Dt_Servidor_Login), "dd") > CDbl(Nr_Padrao_Dia_Da_Virada) Then
                                                            Dt_Prox_Envio = Dt_Prox_Envio.AddMonths(1)
                                                        End If
                                                    End If
                                                End If
                                                ' Same cent spreading as in the form-default path:
                                                ' only the first |Correcao_titulo| instalments get
                                                ' the 0.01 adjustment.
                                                If Correcao_titulo > 0 Then
                                                    If (Correcao_titulo >= .AbsolutePosition) Then
                                                        Calculo_Pio = 0.01
                                                    Else
                                                        Calculo_Pio = 0
                                                    End If
                                                ElseIf Correcao_titulo < 0 Then
                                                    If (Correcao_titulo * -1) >= .AbsolutePosition Then
                                                        Calculo_Pio = -0.01
                                                    Else
                                                        Calculo_Pio = 0
                                                    End If
                                                End If

                                                ' Weekend step, then the insert, exactly as in the
                                                ' form-default path.
                                                Call Calcula_Vencimento_Titulo_Fim_Semana(Me, Verificar, Cd_Forma_Pgto, Dt_Prox_Envio)

                                                Bd_Msg = "Aguarde... Gerando Parcelas."
                                                Atualizar_Menu_Status(Bd_Msg)

                                                'parcelas.
                                                cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                                "    (CD_LANCAMENTO, " & _
                                                                "         CD_USUARIO, " & _
                                                                "         CD_USUARIOAT, " & _
                                                                "           CD_CARTEIRA, " & _
                                                                "              NR_PARCELA, " & _
                                                                "                 DT_VENCIMENTO, " & _
                                                                "                   VL_PARCELA) " & _
                                                                "VALUES " & _
                                                                "    (" & Cd_Lancamento_Contas_Receber & ", " & _
                                                                "  " & Codigo_Usuario & ", " & _
                                                                "   " & Codigo_Usuario & ", " & _
                                                                "  " & Codigo_Carteiro & ", " & _
                                                                "  " & .Fields.Item("Cd_Item").Value & ", " & _
                                                                "  CONVERT(DATETIME, '" & Format(Dt_Prox_Envio, "yyyy/MM/dd") & "',102), " & _
                                                                "" & Replace((Parcela_Soma + Calculo_Pio + Vl_Adicional_Parcelas), ",", ".") & ")")
                                                ' Advances to the next day row for this fallback
                                                ' path.
                                                .MoveNext()
                                            End If
                                            'se o melhor dia não for validado, usa o dia de vencimento do cliente
                                        ElseIf Dia_Vencimento_PDV > "00" Then
                                            'se o dia de vencimento do cliente for um número, ele irá entrar
                                            If IsNumeric(Dia_Vencimento_PDV) = True Then
                                                If CDbl(Dia_Vencimento) > 0 Then
                                                    'define que mes é uma data de fim de semana
                                                    Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                    If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cd_Lancamento_Contas_Receber) = 1 Then
                                                        'titulos vencido do fim de semana
                                                        Data = CDate(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_VENCIMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO  = " & Cd_Lancamento_Contas_Receber & " AND NR_PARCELA = 1 ORDER BY DT_VENCIMENTO DESC", "", ""))
                                                    End If
                                                    'vencimento vai usar o mes, pois já foi feito a verificação para criar parcela pelo proximo mes
                                                    Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year

                                                    'se o dia que ele definir não estiver dentro do mes.
                                                    'exemplo: ele escolhe no cadastro do cliente que o melhor dia é o dia 31 (más), meses que não tem esse dia = ao dia 31, mudara para o ultimo dia do mes

                                                    If DateAndTime.Day(Dt_Prox_Envio) > CInt(Dia_Vencimento) Then
                                                        'comparação de data referente ao vencimento vencido do fim de semana
                                                        If Dt_Prox_Envio = Data Then
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio.AddYears(1)).Year
                                                            Data = CDate("01-01-1900")
                                                        Else
                                                            'mudar o mes e manter o dia
                                                            'passar o dia da forma de pagamento e mudar o mes pelo mes atual que estar no vencimento
                                                            Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                        End If
                                                    ElseIf Month(Dt_Prox_Envio) <= Month(Dt_Prox_Envio) Then
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                    End If
                                                Else
                                                    ' Customer-day path with the best-day setting off.
                                                    ' The steps match the customer-day path above:
                                                    ' offset date, cap at the month's last day, cent
                                                    ' spreading and the customer's virada day, then a
                                                    ' date rebuilt as dd/MM/yyyy.
                                                    Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                    Dim Dia_Final As String = Dia_Vencimento_PDV
                                                    Dim Mes_Final As String = DatePart(DateInterval.Month, Dt_Prox_Envio)
                                                    Dim Ultimo_Dia_Mes As String = System.DateTime.DaysInMonth(CStr(DatePart(DateInterval.Year, Dt_Prox_Envio)), Mes_Final)
                                                    'se o dia escolhido não existir no mes, usa o ultimo dia do mes
                                                    If Dia_Final > Ultimo_Dia_Mes Then
                                                        Dia_Final = Ultimo_Dia_Mes
                                                    End If
                                                    If Correcao_titulo > 0 Then
                                                        If (Correcao_titulo >= .AbsolutePosition) Then
                                                            Calculo_Pio = 0.01
                                                        Else
                                                            Calculo_Pio = 0
                                                        End If
                                                    ElseIf Correcao_titulo < 0 Then
                                                        If (Correcao_titulo * -1) >= .AbsolutePosition Then
                                                            Calculo_Pio = -0.01
                                                        Else
                                                            Calculo_Pio = 0
                                                        End If
                                                    End If
                                                    If CDbl(Dia_Da_Virada) > 0 Then
                                                        If Format(CDate(Dt_Servidor_Login), "dd") > CDbl(Dia_Da_Virada) Then
                                                            Dt_Prox_Envio = Dt_Prox_Envio.AddMonths(1)
                                                        End If
                                                    End If
                                                    'como já foi feito as verificações, usará o dia, o mes e o ano para formarem a data proxima do envio
                                                    Dt_Prox_Envio = Format(CDbl(Dia_Final), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Month()), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Year()), "0000")
                                                End If

                                                ' Weekend step for the customer-day date, followed
                                                ' by the same instalment insert.
                                                Call Calcula_Vencimento_Titulo_Fim_Semana(Me, Verificar, Cd_Forma_Pgto, Dt_Prox_Envio)

                                                Bd_Msg = "Aguarde... Gerando Parcelas."
                                                Atualizar_Menu_Status(Bd_Msg)

                                                'parcelas.
                                                cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                                "    (CD_LANCAMENTO, " & _
                                                                "         CD_USUARIO, " & _
                                                                "         CD_USUARIOAT, " & _
                                                                "           CD_CARTEIRA, " & _
                                                                "              NR_PARCELA, " & _
                                                                "                 DT_VENCIMENTO, " & _
                                                                "                   VL_PARCELA) " & _
                                                                "VALUES " & _
                                                                "    (" & Cd_Lancamento_Contas_Receber & ", " & _
                                                                "  " & Codigo_Usuario & ", " & _
                                                                "   " & Codigo_Usuario & ", " & _
                                                                "  " & Codigo_Carteiro & ", " & _
                                                                "  " & .Fields.Item("Cd_Item").Value & ", " & _
                                                                "  CONVERT(DATETIME, '" & Format(Dt_Prox_Envio, "yyyy/MM/dd") & "',102), " & _
                                                                "" & Replace((Parcela_Soma + Calculo_Pio + Vl_Adicional_Parcelas), ",", ".") & ")")
                                            End If
                                            ' As in the matching path above, the cursor advances
                                            ' outside the IsNumeric test.
                                            .MoveNext()
                                            'se o dia do cliente estiver vazio, usa o vencimento padrão da forma de pagamento
                                        ElseIf Nr_Padrao_Dia_Vencimento > "00" Then
                                            If CDbl(Dia_Vencimento) > 0 Then
                                                'define que mes é uma data de fim de semana
                                                Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cd_Lancamento_Contas_Receber) = 1 Then
                                                    'titulos vencido do fim de semana
                                                    Data = CDate(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_VENCIMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO  = " & Cd_Lancamento_Contas_Receber & " AND NR_PARCELA = 1 ORDER BY DT_VENCIMENTO DESC", "", ""))
                                                End If
                                                'vencimento vai usar o mes, pois já foi feito a verificação para criar parcela pelo proximo mes
                                                Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year

                                                'se o dia que ele definir não estiver dentro do mes.
                                                'exemplo: ele escolhe no cadastro do cliente que o melhor dia é o dia 31 (más), meses que não tem esse dia = ao dia 31, mudara para o ultimo dia do mes

                                                If DateAndTime.Day(Dt_Prox_Envio) > CInt(Dia_Vencimento) Then
                                                    'comparação de data referente ao vencimento vencido do fim de semana
                                                    If Dt_Prox_Envio = Data Then
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio.AddYears(1)).Year
                                                        Data = CDate("01-01-1900")
                                                    Else
                                                        'mudar o mes e manter o dia
                                                        'passar o dia da forma de pagamento e mudar o mes pelo mes atual que estar no vencimento
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                    End If
                                                ElseIf Month(Dt_Prox_Envio) <= Month(Dt_Prox_Envio) Then
                                                    Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                End If
                                            ElseIf Nr_Padrao_Dia_Vencimento > "00" Then
                                                Bd_Msg = "Aguarde... Calculando Data Vencimento Parcelas."
                                                Atualizar_Menu_Status(Bd_Msg)
                                                ' Form-default path with the setting off, reached
                                                ' when the customer day is not above "00". It uses
                                                ' the same offset, February cap and form virada rule
                                                ' as the first form-default path.
                                                Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                If CDbl(Nr_Padrao_Dia_Vencimento) > 0 Then
                                                    If CDate(Dt_Prox_Envio).Month = 2 Then
                                                        'se Nr_Padrao_Dia_Vencimento for maior que o ultimo dia do mes, então o sistema altera para 28 ou 29 ou 30 ou 31,depende do mes.
                                                        Dt_Prox_Envio = CStr(Math.Min(CInt(CDbl(Nr_Padrao_Dia_Vencimento)), System.DateTime.DaysInMonth(CDate(Dt_Prox_Envio).Year(), 2))) & "/" & CStr(CDate(Dt_Prox_Envio).Month()) & "/" & CStr(CDate(Dt_Prox_Envio).Year())
                                                    Else
                                                        Dt_Prox_Envio = Format(CDbl(Nr_Padrao_Dia_Vencimento), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Month()), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Year()), "0000")
                                                    End If
                                                End If
                                                If CDbl(Nr_Padrao_Dia_Da_Virada) > 0 Then
                                                    If Format(CDate(Dt_Servidor_Login), "dd") > CDbl(Nr_Padrao_Dia_Da_Virada) Then
                                                        Dt_Prox_Envio = Dt_Prox_Envio.AddMonths(1)
                                                    End If
                                                End If
                                            End If
                                            ' Cent spreading shared by the form-default outcome
                                            ' above.
                                            If Correcao_titulo > 0 Then
                                                If (Correcao_titulo >= .AbsolutePosition) Then
                                                    Calculo_Pio = 0.01
                                                Else
                                                    Calculo_Pio = 0
                                                End If
                                            ElseIf Correcao_titulo < 0 Then
                                                If (Correcao_titulo * -1) >= .AbsolutePosition Then
                                                    Calculo_Pio = -0.01
                                                Else
                                                    Calculo_Pio = 0
                                                End If
                                            End If

                                            ' Weekend step and insert as in the other paths.
                                            Call Calcula_Vencimento_Titulo_Fim_Semana(Me, Verificar, Cd_Forma_Pgto, Dt_Prox_Envio)

                                            Bd_Msg = "Aguarde... Gerando Parcelas."
                                            Atualizar_Menu_Status(Bd_Msg)

                                            'parcelas.
                                            cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                            "    (CD_LANCAMENTO, " & _
                                                            "         CD_USUARIO, " & _
                                                            "         CD_USUARIOAT, " & _
                                                            "           CD_CARTEIRA, " & _
                                                            "              NR_PARCELA, " & _
                                                            "                 DT_VENCIMENTO, " & _
                                                            "                   VL_PARCELA) " & _
                                                            "VALUES " & _
                                                            "    (" & Cd_Lancamento_Contas_Receber & ", " & _
                                                            "  " & Codigo_Usuario & ", " & _
                                                            "   " & Codigo_Usuario & ", " & _
                                                            "  " & Codigo_Carteiro & ", " & _
                                                            "  " & .Fields.Item("Cd_Item").Value & ", " & _
                                                            "  CONVERT(DATETIME, '" & Format(Dt_Prox_Envio, "yyyy/MM/dd") & "',102), " & _
                                                            "" & Replace((Parcela_Soma + Calculo_Pio + Vl_Adicional_Parcelas), ",", ".") & ")")
                                            ' Advances to the next day row.
                                            .MoveNext()
                                        Else
                                            If CDbl(Dia_Vencimento) > 0 Then
                                                'define que mes é uma data de fim de semana
                                                Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO = " & Cd_Lancamento_Contas_Receber) = 1 Then
                                                    'titulos vencido do fim de semana
                                                    Data = CDate(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DT_VENCIMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO  = " & Cd_Lancamento_Contas_Receber & " AND NR_PARCELA = 1 ORDER BY DT_VENCIMENTO DESC", "", ""))
                                                End If
                                                'vencimento vai usar o mes, pois já foi feito a verificação para criar parcela pelo proximo mes
                                                Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year

                                                'se o dia que ele definir não estiver dentro do mes.
                                                'exemplo: ele escolhe no cadastro do cliente que o melhor dia é o dia 31 (más), meses que não tem esse dia = ao dia 31, mudara para o ultimo dia do mes

                                                If DateAndTime.Day(Dt_Prox_Envio) > CInt(Dia_Vencimento) Then
                                                    'comparação de data referente ao vencimento vencido do fim de semana
                                                    If Dt_Prox_Envio = Data Then
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio.AddYears(1)).Year
                                                        Data = CDate("01-01-1900")
                                                    Else
                                                        'mudar o mes e manter o dia
                                                        'passar o dia da forma de pagamento e mudar o mes pelo mes atual que estar no vencimento
                                                        Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio.AddMonths(1)).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                    End If
                                                ElseIf Month(Dt_Prox_Envio) <= Month(Dt_Prox_Envio) Then
                                                    Dt_Prox_Envio = Dia_Vencimento_PDV & "/" & CDate(Dt_Prox_Envio).Month & "/" & CDate(Dt_Prox_Envio).Year
                                                End If
                                            Else
                                                Bd_Msg = "Aguarde... Calculando Data Vencimento Parcelas."
                                                Atualizar_Menu_Status(Bd_Msg)
                                                ' Plain-offset path with the setting off, reached
                                                ' when neither day is above "00". It matches the
                                                ' fallback path above, including day 28 in February.
                                                Dt_Prox_Envio = Dta.AddDays(.Fields.Item("Nr_Dias").Value)
                                                If CDbl(Nr_Padrao_Dia_Vencimento) > 0 Then
                                                    If CDate(Dt_Prox_Envio).Month = 2 Then
                                                        'se Nr_Padrao_Dia_Vencimento for maior que o ultimo dia do mes, então o sistema altera para 28 ou 29 ou 30 ou 31,depende do mes.
                                                        Dt_Prox_Envio = "28" & "/" & CStr(CDate(Dt_Prox_Envio).Month()) & "/" & CStr(CDate(Dt_Prox_Envio).Year())
                                                    Else
                                                        Dt_Prox_Envio = Format(CDbl(Nr_Padrao_Dia_Vencimento), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Month()), "00") & "/" & Format(CDbl(CDate(Dt_Prox_Envio).Year()), "0000")
                                                    End If
                                                End If
                                                ' Form virada rule on the plain-offset date: a login
                                                ' day past it moves the date one month.
                                                If CDbl(Nr_Padrao_Dia_Da_Virada) > 0 Then
                                                    If Format(CDate(Dt_Servidor_Login), "dd") > CDbl(Nr_Padrao_Dia_Da_Virada) Then
                                                        Dt_Prox_Envio = Dt_Prox_Envio.AddMonths(1)
                                                    End If
                                                End If
                                            End If
                                            If Correcao_titulo > 0 Then
                                                If (Correcao_titulo >= .AbsolutePosition) Then
                                                    Calculo_Pio = 0.01
                                                Else
                                                    Calculo_Pio = 0
                                                End If
                                            ElseIf Correcao_titulo < 0 Then
                                                If (Correcao_titulo * -1) >= .AbsolutePosition Then
                                                    Calculo_Pio = -0.01
                                                Else
                                                    Calculo_Pio = 0
                                                End If
                                            End If

                                            ' Weekend step and insert as in the other paths.
                                            Call Calcula_Vencimento_Titulo_Fim_Semana(Me, Verificar, Cd_Forma_Pgto, Dt_Prox_Envio)

                                            Bd_Msg = "Aguarde... Gerando Parcelas."
                                            Atualizar_Menu_Status(Bd_Msg)

                                            'parcelas.
                                            cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                            "    (CD_LANCAMENTO, " & _
                                                            "         CD_USUARIO, " & _
                                                            "         CD_USUARIOAT, " & _
                                                            "           CD_CARTEIRA, " & _
                                                            "              NR_PARCELA, " & _
                                                            "                 DT_VENCIMENTO, " & _
                                                            "                   VL_PARCELA) " & _
                                                            "VALUES " & _
                                                            "    (" & Cd_Lancamento_Contas_Receber & ", " & _
                                                            "  " & Codigo_Usuario & ", " & _
                                                            "   " & Codigo_Usuario & ", " & _
                                                            "  " & Codigo_Carteiro & ", " & _
                                                            "  " & .Fields.Item("Cd_Item").Value & ", " & _
                                                            "  CONVERT(DATETIME, '" & Format(Dt_Prox_Envio, "yyyy/MM/dd") & "',102), " & _
                                                            "" & Replace((Parcela_Soma + Calculo_Pio + Vl_Adicional_Parcelas), ",", ".") & ")")
                                            ' Last of the cursor moves; every branch of the While
                                            ' ends in one.
                                            .MoveNext()
                                        End If
                                    End While

                                Else
                                    ' Shown when the share is not positive. No instalment rows are
                                    ' written in that case, although the title row was already
                                    ' written.
                                    MsgBox("DOCUMENTO SEM VALOR FINANCEIRO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                                End If

                                Parcela_Soma = 0
                                Correcao_titulo = 0
                                Calculo_Pio = 0
                            End If

                            ' Closes the days recordset whether or not instalments were created.
                            .Close()
                            Rst_Cr_Parcelas = Nothing
                        End With
                    End If
                End If
                ' The zero-total Exit Sub closes it before leaving.
                .Close()
                ' Releases the payment-form recordset on the normal path.
                Rst_Confg_FPG = Nothing
            End With

            ' Reached only when no unhandled error occurred and the zero-total exit was not taken.
            Bd_Msg = "Pronto."
            Atualizar_Menu_Status(Bd_Msg)
        Catch ex As Exception
            ' Any error not caught by the two inner Try blocks ends the method here and goes to
            ' Trata_Erros with this method's name. No statement in this method rolls back earlier
            ' writes, so cash-book entries or a title already written stay in place.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '		====================================================================================	
    End Sub

End Class
