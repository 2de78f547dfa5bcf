' Carries a billing entry through invoicing. It runs a chain of guards first, each of which can
' stop the process: series, status, total, saved-form errors, controlled products, stock, export
' data, installments, credit and payment totals. It then opens a transaction, sets status 2 (the
' value the "already invoiced" branch tests) and assigns the note number when asked, and commits.
' After the commit it recalculates stock, taxes, installments, the financial entries, accounting,
' delivery, cost split, linked orders and quotes, boletos and the customer's last sale, and
' finally prints. Some steps run only in the plain flow, where both X_NFe and X_NFSe are False:
' the credit checks, the web-service export and printing. With either flag True, an already
' invoiced entry is left silently.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.IO.Ports
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento

#End Region

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

#Region "Documento"

    ''' <summary>
    ''' X_NotaFiscal equal to 1 requests a note number inside the transaction and, in the plain
    ''' flow, printing at the end. Any other value skips both.
    ''' </summary>
    Private Sub Documento_Fatura(ByVal X_NotaFiscal As Byte, ByVal X_NFe As Boolean, ByVal X_NFSe As Boolean)

        Try

            ' Everything below builds SQL from lbl_Cod.Text, so a non-numeric code stops before
            ' any query runs.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' The series field is flagged on the shared error provider and a message is shown, so
            ' the user sees which control to change.
            If Valida_Serie_Inativa(txt_SerieNF.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.", ErrorIconAlignment.MiddleLeft)
                MsgBox("Série esta inativa. Selecione outra!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Status 99 stops every flow, electronic or not, before any write happens.
            If ed_Status.Text = 99 Then
                MsgBox("ATENÇÃO! DOCUMENTO IMPORTADO - IMPOSSÍVEL CONTINUAR.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' In the plain flow, an entry that is already invoiced is not processed again. The
            ' user gets a message and the report is printed instead.
            If Documento_Status() = 2 And X_NFe = False And X_NFSe = False Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
                Call Relatorio()
                Exit Sub
            End If

            ' And binds tighter than Or, so this reads as (status 2 and NFe) or (status 2 and
            ' NFSe). An electronic caller on an invoiced entry just returns with no message.
            If Documento_Status() = 2 And X_NFe = True Or Documento_Status() = 2 And X_NFSe = True Then
                Exit Sub
            End If

            ' The text is compared as a number, so a total of 0 or less stops invoicing.
            If ed_VlTotalNF.Text <= 0 Then
                MsgBox("Documento sem Valor para Faturamento.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The form is saved before the remaining checks. That way the queries below read the
            ' items and totals as shown on screen.
            Call Me.Gravar(0)

            Call Gera_Mensagens()

            ' Saving and message generation can flag controls on the error provider. Any flagged
            ' control moves focus to it and aborts invoicing.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A True result means the document is already invoiced by that check, and the method
            ' returns silently.
            If IsDocumentoFaturadoSefaz("NFV", lbl_Cod.Text, Codigo_Empresa, ed_Filial.Text) = True Then
                Exit Sub
            End If

            ' A False result means the items failed the CFOP lookup for this entry, and invoicing
            ' stops.
            If Busca_CFOP_Lancamento("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & lbl_Cod.Text) = False Then Exit Sub

            ' This is a client-side cursor, so RecordCount is available right after opening.
            Dim TbLancamentos As New ADODB.Recordset
            With TbLancamentos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Quantities are summed per material, so the controls below see the entry's total for
            ' each product. For example, two item lines of the same material with 3 and 2 units
            ' are checked once as 5.
            Dim Ds_Sql As String = "SELECT dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO, SUM(dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE) AS NR_QUANTIDADE, " &
                                   "dbo.TBL_MATERIAIS.X_CONTROLADO, dbo.TBL_MATERIAIS.X_AGROTOXICO, dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " &
                                   "FROM dbo.TBL_MATERIAIS INNER JOIN " &
                                   "dbo.TBL_NOTAS_FATURAMENTO_ITENS ON dbo.TBL_MATERIAIS.CD_MATERIAL = dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " &
                                   "WHERE (dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = " & lbl_Cod.Text & ") " &
                                   "GROUP BY dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO, dbo.TBL_MATERIAIS.X_CONTROLADO, dbo.TBL_MATERIAIS.X_AGROTOXICO, dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL"

            ' Ds_Sql is cleared after each open so that the next query always starts from a fresh
            ' string.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbLancamentos, Ds_Sql)
            Ds_Sql = String.Empty
            If TbLancamentos.RecordCount > 0 Then

                Dim X_Agrotoxico As Boolean = False
                With TbLancamentos
                    Do While Not .EOF
                        ' Only controlled materials go through the monthly sale limit and the
                        ' licence check for this customer and emission date. Either check failing
                        ' ends invoicing.
                        If .Fields("X_CONTROLADO").Value = True Then
                            ' frm_Chamou is set before the limit check so that the check knows
                            ' which form called it.
                            frm_Chamou = Me.Name
                            If Limite_Venda_Mes(txt_Cliente.Text, .Fields("CD_MATERIAL").Value, .Fields("NR_QUANTIDADE").Value, txt_DtEmissao.Text, 1) = False Then Exit Sub
                            If Verifica_Licenca_PF(txt_DtEmissao.Text, txt_Cliente.Text, .Fields("CD_MATERIAL").Value) = False Then Exit Sub
                        End If
                        ' The agrochemical flag only latches to True. A single such material is
                        ' enough for the one reminder shown after the loop.
                        If .Fields("X_AGROTOXICO").Value = True Then X_Agrotoxico = True
                        .MoveNext()
                    Loop
                End With

                If X_Agrotoxico = True Then MsgBox("Atenção! Para os Produtos Contidos na Nota Fiscal Atual deve ser Gerado o Receituário Agronômico!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)

            End If
            TbLancamentos.Close() : TbLancamentos = Nothing

            ' The server's date and time are taken once and reused for every material's last-sale
            ' date. This keeps all rows consistent regardless of the client clock.
            Dim Ds_Data_Time As String = Busca_DataHora_Servidor(1)

            ' The sale-to-order and export flags start False and become True if any row has them
            ' set. The credit-limit flag starts True and becomes False if any row disables it, so
            ' one such row exempts the whole note.
            Dim X_CFeChamouExpedicao As Boolean = False
            Dim X_Exportacao As Boolean = False
            Dim X_Movimenta_Limite_Credito As Boolean = True

            Dim tbDev As New ADODB.Recordset
            With tbDev
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' ISNULL turns a missing lot or warehouse into 0, so the stock check always receives
            ' numbers. Rows are grouped by CME, material, lot and warehouse, and the quantity is
            ' checked per combination.
            Ds_Sql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, ISNULL(CD_LOTE, 0) AS CD_LOTE, ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, X_VENDA_ORDEM, X_EXPORTACAO, X_MOVIMENTA_LIMITE_CREDITO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                     "WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, X_VENDA_ORDEM, X_EXPORTACAO, X_MOVIMENTA_LIMITE_CREDITO"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tbDev, Ds_Sql)
            Ds_Sql = String.Empty

            If tbDev.RecordCount > 0 Then
                With tbDev
                    Do While Not .EOF

                        ' The recordset is closed before leaving when a row lacks stock. No status
                        ' has changed yet, so nothing needs rolling back.
                        If Verifica_Estoque_Material(.Fields("CD_CME").Value, .Fields("CD_MATERIAL").Value, ed_Filial.Text, .Fields("NR_QUANTIDADE").Value, .Fields("CD_LOTE").Value, .Fields("CD_ALMOXARIFADO").Value, True, False, 0, False) = False Then
                            .Close() : tbDev = Nothing
                            Exit Sub
                        End If

                        If .Fields("X_VENDA_ORDEM").Value = True Then X_CFeChamouExpedicao = True
                        If .Fields("X_MOVIMENTA_LIMITE_CREDITO").Value = False Then X_Movimenta_Limite_Credito = False
                        If .Fields("X_EXPORTACAO").Value = True Then X_Exportacao = True

                        ' The server date is written as a six-character yyMMdd string. A material
                        ' that appears in several groups is stamped once per group with the same
                        ' value.
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET DT_ULTIMA_VENDA = '" & (Format(CDate(Ds_Data_Time), "yyMMdd")) & "' " & _
                                   "WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                        .MoveNext()

                    Loop
                End With
            End If
            tbDev.Close() : tbDev = Nothing

            ' An export note with no export record asks for confirmation. DefaultButton2 makes No
            ' the default, so pressing Enter cancels.
            If X_Exportacao = True Then
                If Busca_Count("TBL_NOTAS_FATURAMENTO_EXPORTACAO", "CD_LANCAMENTO = " & lbl_Cod.Text) <= 0 Then
                    If MsgBox("Atenção!!! Os Dados Sobre a Exportação não Foram Informados!." & vbNewLine & vbNewLine & _
                           "Confirma Continuar Emissão da Nota?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                           My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                End If
            End If

            ' This warning applies only when the payment form's type code is 1. It appears only
            ' when the entry has no installments and the payment form has no day configuration
            ' either.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_TIPO_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Long.Parse(txt_FrPagto.Text), "", "") = 1 Then
                If Busca_Count("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & lbl_Cod.Text) <= 0 Then
                    If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", "CD_FORMA_PAGAMENTO = " & Long.Parse(txt_FrPagto.Text)) <= 0 Then
                        If MsgBox("Atenção!!! A Forma de Pagamento Utilizada não Configurada para Gerar Parcelas Financeiras." & vbNewLine & vbNewLine & _
                               "Confirma Continuar Emissão da Nota?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                               My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                    End If
                End If
            End If

            Dim TbCarteira As New ADODB.Recordset
            With TbCarteira
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The wallet flags only produce reminders about boleto and duplicate generation.
            ' Automatic invoicing suppresses them, and they never block the process.
            Ds_Sql = "SELECT X_IMPRIME_BOLETO, X_DUPLICATA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & Long.Parse(txt_Carteira.Text)
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbCarteira, Ds_Sql)
            Ds_Sql = String.Empty
            If TbCarteira.RecordCount > 0 Then
                If X_Faturar_Automaticamente = False Then
                    With TbCarteira
                        If .Fields("X_IMPRIME_BOLETO").Value = True And .Fields("X_DUPLICATA").Value = True Then
                            MsgBox("Atenção! Para a Carteira Atual deve ser Gerado Boleto e Duplicata!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
                        ElseIf .Fields("X_IMPRIME_BOLETO").Value = True Then
                            MsgBox("Atenção! Para a Carteira Atual deve ser Gerado Boleto!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
                        ElseIf .Fields("X_DUPLICATA").Value = True Then
                            MsgBox("Atenção! Para a Carteira Atual deve ser Gerado Duplicata!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End With
                End If
            End If
            TbCarteira.Close() : TbCarteira = Nothing

            ' The credit checks run only in the plain flow. Electronic callers skip both the
            ' overdue-titles check and the limit check.
            If X_NFe = False And X_NFSe = False Then
                If X_Exibir_Pendecia_Financeira = True Then
                    ' Only titles with a positive balance count as pending. When any exist,
                    ' invoicing continues only if the user asks to authorize and the authorization
                    ' form sets X_Autorizou_Credito to True.
                    If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & Long.Parse(txt_Cliente.Text) & " AND VL_SALDO > 0", True, True, "") = True Then
                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Chamou = Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If X_Autorizou_Credito = True Then
                            Else
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                ' An exceeded limit follows the same path as overdue titles: the user must
                ' confirm, and the authorization form must set the flag, or the method leaves.
                If Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_NOTAS_FATURAMENTO", 1, lbl_Cod.Text, "") = False Then
                    If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        frm_Chamou = Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        If X_Autorizou_Credito = True Then
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If

            ' The payment entries must match the note total before anything is written. A total
            ' that cannot be read is passed as zero.
            If Not ValidarValorPagamentos(OrigemPagamento.Faturamento, CInt(lbl_Cod.Text), ToDecimal(ed_VlTotalNF.Text, Decimal.Zero)) Then Exit Sub

            ' The confirmation prompt is skipped when invoicing is automatic.
            If X_Faturar_Automaticamente = False Then
                If MsgBox("Confirma FATURAR o Lançamento Cód.: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' From here until Transacao_Finalizar, the status change and numbering are applied
            ' together or not at all.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            ' An open entry (status 1) becomes status 2. Unless the entry is retroactive, the
            ' emission date is moved to the server's current date. CONVERT style 112 gives an
            ' eight-character yyyymmdd string.
            If Documento_Status() = 1 Then
                CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 2 WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                If X_Digitacao_Retroativa = False Then
                    If X_Ajustar_Data_Hora_Saida = True Then
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_EMISSAO = CONVERT(CHAR(8), GETDATE(), 112), DT_SAIDA = CONVERT(CHAR(8), GETDATE(), 112), HR_SAIDA = GETDATE() WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                    Else
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_EMISSAO = CONVERT(CHAR(8), GETDATE(), 112) WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                    End If
                End If

                ' Imported pre-sales linked to the loaded record are marked with status 2 as well.
                ' The check guards against a missing record and a NULL link.
                If Not TbNotaFaturamento Is Nothing AndAlso IsDBNull(TbNotaFaturamento.Fields("CD_PRE_VENDAS_IMPORTADAS").Value) = False Then
                    Call Atualizar_Status_Pre_Venda(TbNotaFaturamento.Fields("CD_PRE_VENDAS_IMPORTADAS").Value, 2)
                End If
            End If

            ' Status 4 also moves to 2. The exit date and time are refreshed only when that option
            ' is on, and the emission date is kept.
            If Documento_Status() = 4 Then
                If X_Ajustar_Data_Hora_Saida = True Then
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 2, DT_SAIDA = CONVERT(CHAR(8), GETDATE(), 112), HR_SAIDA = GETDATE() WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                Else
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 2 WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                End If
            End If

            If X_NotaFiscal = 1 Then
                ' A result of 0 means no number was assigned. The transaction is rolled back, so
                ' the status change above is undone.
                If Documento_NotaFiscal_Numero(X_NFe) = 0 Then
                    Transacao_Cancelar(Me)
                    Exit Sub
                End If
            End If

            If Transacao_Finalizar(Me) = False Then Exit Sub

            ' Stock recalculation runs only after the commit, with one stored-procedure call per
            ' item line. Each call passes the company, the entry, the item id, the emission date
            ' as yyMMdd, the branch and the material.
            Dim tbMovEstoque As New ADODB.Recordset
            With tbMovEstoque
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Ds_Sql = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " & _
                     "FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_ITENS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " & _
                     "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & lbl_Cod.Text & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tbMovEstoque, Ds_Sql)
            Ds_Sql = String.Empty

            If tbMovEstoque.RecordCount > 0 Then
                With tbMovEstoque
                    Do While Not .EOF
                        CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 41," & .Fields("CD_LANCAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)
                        .MoveNext()
                    Loop
                End With
            End If
            tbMovEstoque.Close() : tbMovEstoque = Nothing

            ' Service lines are recalculated the same way only when service stock control is
            ' enabled, using their own code in place of the item code.
            If Variaveis.X_Controlar_Estoque_Servicos = True Then

                Dim tbMovEstoqueServico As New ADODB.Recordset
                With tbMovEstoqueServico
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Ds_Sql = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ID, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO " & _
                             "FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_SERVICOS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO " & _
                             "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, tbMovEstoqueServico, Ds_Sql)
                Ds_Sql = String.Empty

                If tbMovEstoqueServico.RecordCount > 0 Then
                    With tbMovEstoqueServico
                        Do While Not .EOF
                            CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 49," & .Fields("CD_LANCAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_SERVICO").Value)
                            .MoveNext()
                        Loop
                    End With
                End If
                tbMovEstoqueServico.Close() : tbMovEstoqueServico = Nothing

            End If

            '' Nova Alterado Chamado: 27667
            Me.CalcularImpostosCumulativos()

            ' The record is reloaded so that the steps below read the committed status, date and
            ' number.
            Codigo_Pesquisado = txt_Codigo.Text : Call Localizar()


            ' The payment service is created for this entry before the installments and financial
            ' records are generated from it.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Faturamento, Enumeradores.TipoPagamento.Receber, Convert.ToInt32(txt_Codigo.Text))

            Call GerarParcelasAutomaticamente(True)

            ' The flag gathered from the item natures decides whether the generated receivables
            ' affect the customer's credit limit.
            Call GerarFinanceiro(X_Movimenta_Limite_Credito)   '' Chamado:150620 - Não movimenta Limite de Credito

            ' Payment forms that require cheques need registered cheques for this note. The
            ' invoicing is already committed at this point, so leaving here skips only the steps
            ' below this check.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_CHEQUE", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Long.Parse(txt_FrPagto.Text), "", "") = True Then
                If Busca_Count("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_NOTA_FATURAMENTO = " & lbl_Cod.Text) <= 0 Then
                    Call MsgBox("Para a Forma de Pagamento Atual é Necessário Cadastrar os Cheques!" & vbNewLine & "Processo não Pode Continuar.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Nome = Name
                    Call CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                    Exit Sub
                Else
                    ' Only a cheque total of zero or less triggers this message. A positive total
                    ' is not compared with the note value.
                    If Sum_Campo_Tabela("VL_CHEQUE", "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_NOTA_FATURAMENTO = " & lbl_Cod.Text) <= 0 Then
                        Call MsgBox("Valores do Cheques não Conferem com o Total da Nota Fiscal.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        frm_Nome = Name
                        Call CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                        Exit Sub
                    End If
                End If
            End If

            '' Chamado: 22186
            '' Gera Contabilização
            Call Gera_Contabilizacao()

            Call Gera_Controle_Entrega()

            '' Chamado: 36780
            Call Gera_Desdobramento_Custos_Automatico(0, lbl_Cod.Text, 0, 0, 0)

            ' The stored installment count is taken from the installment rows generated above.
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PARCELAS = " & Busca_Count("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & lbl_Cod.Text) & " WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            '' Chamado: 100714 - Necessário passar o código de lançamento
            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_FATURAMENTO SET X_CANCELADO = 0 WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)
            '' Chamado: 94312
            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS_FATURAMENTO SET X_CANCELADO = 0 WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)
            ' Order and quote lines tied to this entry are marked as not cancelled again, so they
            ' stay linked to the invoiced note.
            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_SERVICOS_FATURAMENTO SET X_CANCELADO = 0 WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)
            '' OBRIGATÓRIO DAR ESTE COMANDO AQUI POR CAUSA DA NATUREZA DE ENTRADA
            Codigo_Pesquisado = lbl_Cod.Text : Call Localizar()

            ' When the note is tied to a grain movement, that movement receives the note number.
            ' The number is read from ed_Documento, which the reload just above has refreshed.
            Dim Cd_Cereais As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_CEREAIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")
            If IsNumeric(Cd_Cereais) = True Then
                CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = " & Long.Parse(ed_Documento.Text) & " WHERE (CD_LANCAMENTO = " & Cd_Cereais & ")")
            End If

            ' Codigo_Pesquisado already holds this entry's code from the reload above, unless the
            ' import form changes it. The other-notes form therefore opens whenever that value is
            ' above zero, even if the user answered No. The old form instance is disposed so that
            ' a fresh one is shown.
            If X_CFeChamouExpedicao = True Then
                If MsgBox("Atenção!!! O Lançamento Atual Possui Natureza de Estoque Configurada para Gerar Venda à Ordem!" & vbNewLine & vbNewLine & _
                          "Deseja Gerar o Lançamento de Outras Notas Fiscais?", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2, _
                          My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Codigo_Pesquisado = lbl_Cod.Text
                    frm_Chamou = Name & "_Venda_Ordem"
                    Call Centra_Detalhamento(frm_Importar_Lancamentos, 0)
                End If

                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    If frm_Outras_Notas.IsDisposed = False Then frm_Outras_Notas.Dispose()
                    Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
                End If

            End If

            Call Documento_Baixa_Adiantamento()

            ' Boletos are generated only when the reloaded status is 2 and the wallet's agreement
            ' code is numeric. The starting sequence number comes from that agreement.
            If ed_Status.Text = 2 Then
                Dim X_Convenio As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Long.Parse(txt_Carteira.Text), "", "")
                frm_Chamou = Name & "_Boleto_Automatico"
                If IsNumeric(X_Convenio) = True Then
                    Dim X_Nosso_Numero_Ini As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & X_Convenio, "", "")

                    ' The connection object is given the main form's session, database and UI
                    ' handles, so the boleto generator can run with the same context.
                    Dim Conexao As New jalneMex.Conexao

                    Conexao.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
                    Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
                    Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
                    Conexao.Ds_UF = frm_Principal.st_UF.Text
                    Conexao.st_Status_Principal = frm_Principal.st_Status
                    Conexao.Tag_Exportacao = String.Empty
                    Conexao.frm_Pai_Principal = frm_Principal
                    Conexao.CnBanco_Principal = CnBanco
                    Conexao.CnBanco_Log_Principal = CnBanco_Log
                    Conexao.X_Database_Log_Principal = X_Database_Log
                    Conexao.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                    Conexao.Codigo_Filial_Principal = Variaveis.Codigo_Filial
                    Conexao.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
                    Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
                    Conexao.img_Menus_Principal = frm_Principal.img_Menus
                    Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
                    Conexao.Loading_Principal = frm_Principal.Loading
                    Conexao.User_DB_Principal = User_DB
                    Conexao.Senha_DB_Principal = Senha_DB
                    Conexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                    Conexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                    Conexao.frm_Chamou_Principal = frm_Chamou
                    Conexao.Proxy_Principal = Get_Proxy()

                    Dim X_Gera_Boleto_Bancario As New jalneMex.Boleto(Conexao)

                    Call X_Gera_Boleto_Bancario.Gerar_Boleto_Bancario(X_Convenio, X_Nosso_Numero_Ini, 1, True, False, Name, lbl_Cod.Text, 0, False, False, "")

                    ' The guarantor and payee procedure runs for the same agreement right after
                    ' the boletos, using the current user's code.
                    CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & X_Convenio & "," & Codigo_Usuario)
                End If
            End If

            ' CDbl turns the total into text using the current culture, so a decimal comma is
            ' replaced for SQL. For example, 1234,5 becomes 1234.5. The emission date is stored as
            ' yyMMdd.
            CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES SET VL_ULTIMA_VENDA = " & Replace(CDbl(ed_VlTotalNF.Text), ",", ".") & ", DT_ULTIMA_VENDA = '" & Format(CDate(txt_DtEmissao.Text), "yyMMdd") & "' WHERE CD_ENTIDADE = " & Long.Parse(txt_Cliente.Text))

            ' The tax web-service export runs only in the plain flow. It reuses the main database
            ' and log connections.
            If X_WebService = True And X_NFe = False And X_NFSe = False Then
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

                Dim mMivorio_Tributario As New Mivorio_Tributario
                Dim mConexao As New jalneMex.Conexao
                mConexao.CnBanco_Principal = CnBanco
                mConexao.CnBanco_Log_Principal = CnBanco_Log
                mConexao.X_Database_Log_Principal = X_Database_Log

                Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                mMivorio_Tributario.LctoFisSai_Faturamento(lbl_Cod.Text, True, True)
            End If

            ' DoEvents lets the status bar repaint before the service tax loop runs.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços." : System.Windows.Forms.Application.DoEvents()

            Dim TbNota_Faturamento_Servicos_Pesquisa As New ADODB.Recordset
            With TbNota_Faturamento_Servicos_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
            End With

            ' The service-tax procedure is called once per service line with the entry, the item,
            ' the CME and the service.
            Ds_Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & lbl_Cod.Text : Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbNota_Faturamento_Servicos_Pesquisa, Ds_Sql) : Ds_Sql = String.Empty
            If TbNota_Faturamento_Servicos_Pesquisa.RecordCount > 0 Then
                With TbNota_Faturamento_Servicos_Pesquisa
                    Do While Not .EOF
                        CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & lbl_Cod.Text & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_CME").Value & "," & .Fields("CD_SERVICO").Value)
                        .MoveNext()
                    Loop
                End With
            End If
            TbNota_Faturamento_Servicos_Pesquisa = Nothing

            ' The service tax base is generated for the whole note after the per-line taxes have
            ' been calculated.
            Dim baseCalculo As New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal)
            baseCalculo.GerarBaseCalculoImpostosServicos(lbl_Cod.Text)

            If X_NotaFiscal = 1 And X_NFe = False And X_NFSe = False Then

                ' Printing follows the series: series that have X_FATURA set print the invoice
                ' report, and all others print the standard report.
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_FATURA", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & Long.Parse(txt_SerieNF.Text) & ")", "", "") = True Then
                    Call Relatorio_Fatura()
                Else
                    Call Relatorio()
                End If

            End If

        Catch ex As Exception
            ' Any exception from the rollback attempt is swallowed, so the original error is still
            ' the one reported. The rollback runs for every failure, including failures that
            ' happen after the commit.
            Try : Transacao_Cancelar(Me) : Catch : End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region

End Class
