' Turns the purchase quotation shown on this form into a purchase order, and releases the form's
' recordsets when the form closes. Gerar_Ordem_Compra first checks the required codes and the
' authorization, and refuses a quotation that already has an order. It then copies the quotation's
' items into a staging table keyed by the current user. Inside a transaction it inserts the order
' header, reads back the new order code, copies each staged item into the order, records cost
' splits, marks the quotation, adds its freight and other values, and recomputes totals with a
' stored procedure. After commit it reloads the quotation and opens the order form on the new
' order.
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step below builds on the one before it: validation, duplicate check, staging copy,
    ''' header insert, item loop, totals, commit. Every SQL statement uses lbl_Cod.Text,
    ''' Codigo_Usuario or the new order code sCod as its key.
    ''' </summary>
    Private Sub Gerar_Ordem_Compra()

        Try

            Call CarregarConfiguracoesCompras()

            ' Without a numeric quotation code the method leaves silently, because that code is
            ' concatenated into every later query.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            ' These three checks do not exit. Each only flags its field on the shared
            ' ErrorProvider, so all missing codes are marked in one pass before the single
            ' decision below.
            If IsNumeric(txt_Carteira.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If IsNumeric(txt_FrPagto.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If IsNumeric(txt_Frete.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Any error flagged above stops the run before anything is written. The user is warned
            ' and focus moves to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            ' Authorization is demanded unless X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao is
            ' True. When the flag is False, an empty authorizing-user label or a status field
            ' equal to 5 is enough to open the dialog. For example, a blank label with status 1
            ' still requires it.
            If X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao = False AndAlso (Trim(lbl_Usuario_Autorizou.Text) = "" Or ed_Status.Text = 5) Then

                ' frm_Chamou is set to this form's name before the authorization form is shown.
                ' The outcome comes back only through the shared X_Autorizou_Credito flag tested
                ' next.
                frm_Chamou = Me.Name
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If X_Autorizou_Credito = True Then

                    ' The current quotation is reloaded through Codigo_Pesquisado and Localizar,
                    ' the same pair used after success, so the form reflects the authorization
                    ' before the order is built.
                    Codigo_Pesquisado = CLng(lbl_Cod.Text)
                    Call Localizar()

                Else ' If X_Autorizou_Credito = True Then

                    MsgBox("É necessário autorizar a Cotação para Gerar a Ordem de Compra.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub

                End If '  If X_Autorizou_Credito = True Then

            End If ' If Trim(lbl_Usuario_Autorizou.Text) = "" Then

            ' Each status text is followed by DoEvents so the label repaints during this long
            ' synchronous run. DoEvents also lets other queued UI messages run at that point.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()

            ' Any numeric CD_ORDEM_COMPRA already linked to this CD_COTACAO means an order exists,
            ' so a second order for the same quotation is refused. The number shown in the message
            ' is that existing order code.
            Dim VarNotaFc As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ORDEM_COMPRA", "TBL_COMPRAS_ORDEM_COMPRA", "CD_COTACAO = " & lbl_Cod.Text, "", "")

            If IsNumeric(VarNotaFc) = True Then

                MsgBox("Ordem de Compra já Gerada para a Cotação Nr: " & VarNotaFc, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If ' If IsNumeric(VarNotaFc) = True Then

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma Gerar Ordem de Compra da Cotação Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If ' If MsgBox("Confirma Gerar Ordem de Compra da Cotação Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's staging rows are cleared, so rows left by an earlier run are not
            ' copied again. Other users' rows in the shared table are untouched. This runs before
            ' the transaction begins.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()

            ' Copies every item of the quotation into staging under the current user. The
            ' quotation code goes into CD_LANCAMENTO, and each item's CD_COTACAO lands in
            ' CD_IMPORTACAO, which later drives the per-quotation extras. The target and SELECT
            ' column lists are matched by position, so both must change together.
            Dim sSQL As String = "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, " & _
                                 "      CD_ITEM, CD_MATERIAL, " & _
                                 "    CD_USUARIO, " & _
                                 "        DS_MATERIAL, " & _
                                 "DS_UNIDADE, " & _
                                 "NR_QUANTIDADE, " & _
                                 "AL_ICMS, " & _
                                 "AL_ICMS_SUBST, " & _
                                 "VL_ICMS_SUBST, " & _
                                 "VL_BASE_ICMS_SUBST, " & _
                                 "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                 "AL_IPI, " & _
                                 "PR_REDUCAO, " & _
                                 "VL_UNITARIO, " & _
                                 "VL_TOTAL, " & _
                                 "VL_UNITARIO_MOEDA, " & _
                                 "VL_TOTAL_MOEDA, " & _
                                 "PR_PIS, " & _
                                 "PR_COFINS, " & _
                                 "VL_CUSTO, " & _
                                 "CD_IMPORTACAO, " & _
                                 "DS_OBS, " & _
                                 "CD_CENTRO_CUSTO , " & _
                                 "CD_CONTA_GERENCIAL, " & _
                                 "CD_ORDEM_SERVICO, " & _
                                 "VL_ICMS, " & _
                                 "VL_IPI,VL_BASE_ICMS,VL_BASE_IPI)" & _
                                 "SELECT                                      " & lbl_Cod.Text & ", " & _
                                 "CD_ITEM, " & _
                                 "CD_MATERIAL, " & _
                                 Codigo_Usuario & ", " & _
                                 "DS_MATERIAL, " & _
                                 "DS_UNIDADE, " & _
                                 "NR_QUANTIDADE, " & _
                                 "AL_ICMS, " & _
                                 "AL_ICMS_SUBST, " & _
                                 "VL_ICMS_SUBST, " & _
                                 "VL_BASE_ICMS_SUBST, " & _
                                 "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                 "AL_IPI, " & _
                                 "PR_REDUCAO, " & _
                                 "VL_UNITARIO, " & _
                                 "VL_TOTAL, " & _
                                 "VL_UNITARIO_MOEDA, " & _
                                 "VL_TOTAL_MOEDA, " & _
                                 "PR_PIS, " & _
                                 "PR_COFINS, " & _
                                 "VL_CUSTO, " & _
                                 "CD_COTACAO   , " & _
                                 "DS_OBS, " & _
                                 "CD_CENTRO_CUSTO , " & _
                                 "CD_CONTA_GERENCIAL, " & _
                                 "CD_ORDEM_SERVICO, " & _
                                 "VL_ICMS, " & _
                                 "VL_IPI,VL_BASE_ICMS,VL_BASE_IPI " & _
                                 "FROM DBO.TBL_COMPRAS_COTACAO_ITENS " & _
                                 "WHERE CD_COTACAO = " & lbl_Cod.Text

            ConexaoBd.CnBanco.Execute(sSQL)

            sSQL = ""

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Ordem de Compra."
            Application.DoEvents()

            ' The transaction starts only after staging is filled. If it cannot start, the method
            ' leaves, and the staged rows stay until the next run's delete clears them.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' Header values come from the quotation row. CD_FORNECEDOR fills CD_ENTIDADE and
            ' DS_REQUISITANTE fills DS_SOLICITANTE, origin is 23, status is 1, and three dates
            ' take GETDATE(). Placeholder {2} stores the quotation in CD_COTACAO, which the
            ' duplicate check finds on later runs. With the observations flag on, {3} becomes a
            ' SQL expression evaluated per row; a NULL DS_OBS gives 'Importacao Cotacao '. With
            ' the flag off, it becomes an empty literal.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE, " & _
                                      "  CD_MOEDA, CD_PRAZO_ENTREGA, CD_ORIGEM_DADOS, CD_STATUS, CD_FORMA_PAGAMENTO, CD_CARTEIRA, " & _
                                      "CD_FRETE,       CD_USUARIO,     CD_USUARIOAT,     CD_COTACAO, DS_COMPRADOR, DS_IMPOSTOS, VL_COTACAO, " & _
                                      "DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DS_REFERENTE, DS_OBS                                                                                               ,Vl_ICMS, Vl_IPI, VL_BASE_ICMS ," & _
                                      "Vl_ICMS_SUBST,VL_BASE_ICMS_SUBST,VL_BASE_IPI, DS_SOLICITANTE )" & _
                                      String.Format("SELECT                                    CD_FILIAL, CD_EMPRESA, CD_FORNECEDOR, CD_MOEDA, CD_PRAZO_ENTREGA, 23,              1,         " & _
                                                                 "CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, {0}, {1}, {2}, " & _
                                                                 "DS_COMPRADOR, " & _
                                                                 "DS_IMPOSTOS, " & _
                                                                 "VL_COTACAO, " & _
                                                                 "GETDATE(),   " & _
                                                                 "GETDATE(),      " & _
                                                                 "GETDATE(),  " & _
                                                                 "DS_REFERENTE, " & _
                                                                 "{3},Vl_ICMS, " & _
                                                                 "Vl_IPI, " & _
                                                                 "VL_BASE_ICMS ,Vl_ICMS_SUBST," & _
                                                                 "VL_BASE_ICMS_SUBST,VL_BASE_IPI ,  DS_REQUISITANTE FROM DBO.TBL_COMPRAS_COTACAO WHERE CD_COTACAO = {4}", Codigo_Usuario, Codigo_Usuario, lbl_Cod.Text, IIf(gerarObservacoesAutomaticasCotacaoCompra, "'Importacao Cotacao ' + ISNULL(DS_OBS, '')", "''"), lbl_Cod.Text))

            Dim sDoc As String = ""
            ' Busca_Identity's result is used as the code of the order just inserted, and every
            ' later insert and update keys on it. When it is not numeric, the item loop is
            ' skipped, but the totals call and commit below still run.
            Dim sCod As String = Busca_Identity("TBL_COMPRAS_ORDEM_COMPRA")
            Dim sIdCotacao As String = ""
            Dim sVL_Frete As String = ""
            Dim sVl_FreteAP As String = ""
            Dim sVl_Outras As String = ""

            If IsNumeric(sCod) = True Then

                ' A client-side cursor is chosen because ADO reports a real RecordCount only for
                ' client or static cursors, and RecordCount guards the loop.
                Dim TbEstoque_Sub As New Recordset
                With TbEstoque_Sub

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only keys and cost fields are read here. The full item columns are copied
                    ' straight from staging by the insert inside the loop.
                    sDoc = "SELECT CD_LANCAMENTO, " & _
                           "CD_ITEM, " & _
                           "DS_OBS, " & _
                           "CD_IMPORTACAO, " & _
                           "CD_CENTRO_CUSTO," & _
                           "VL_CUSTO, " & _
                           "VL_TOTAL, " & _
                           "CD_CONTA_GERENCIAL  " & _
                           "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                           "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEstoque_Sub, sDoc)

                    sDoc = String.Empty

                    ' The Finally closes the recordset even when an insert throws. The exception
                    ' still reaches the outer Catch, which cancels the transaction.
                    Try

                    If .RecordCount > 0 Then

                        ' i numbers the order items 1, 2, 3 in recordset order, regardless of the
                        ' quotation's own CD_ITEM values. The same i is written to the cost
                        ' split's CD_ITEM and CD_ITEM_NF.
                        Dim i As Integer = 1

                        .MoveFirst()

                        Do While .EOF = False

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()

                            ' The staged row is selected by user and CD_ITEM, so each pass copies
                            ' the rows matching the current CD_ITEM under item number i. Two
                            ' staged rows sharing one CD_ITEM would each be inserted on both
                            ' passes.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA,          CD_ITEM,     CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       AL_ICMS, " & _
                                                  "AL_ICMS_SUBST, " & _
                                                  "VL_ICMS_SUBST, " & _
                                                  "VL_BASE_ICMS_SUBST, " & _
                                                  "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                                  "AL_IPI, PR_REDUCAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_PIS, PR_COFINS, VL_CUSTO, DS_OBS, " & _
                                                  "DS_MATERIAL, " & _
                                                  "DS_UNIDADE, " & _
                                                  "CD_CENTRO_CUSTO , " & _
                                                  "CD_CONTA_GERENCIAL, " & _
                                                  "CD_ORDEM_SERVICO, " & _
                                                  "Vl_ICMS," & _
                                                  "Vl_IPI, " & _
                                                  "VL_BASE_ICMS,CD_CME,VL_BASE_IPI)" & _
                                              "SELECT                                      " & sCod & ", " & _
                                              i & ", " & _
                                              "CD_MATERIAL, " & _
                                              Codigo_Usuario & ", " & _
                                              Codigo_Usuario & ", " & _
                                              "AL_ICMS, " & _
                                              "AL_ICMS_SUBST, " & _
                                              "VL_ICMS_SUBST, " & _
                                              "VL_BASE_ICMS_SUBST, " & _
                                              "NR_MARGEM_SITUACAO_TRIBUTARIA, " & _
                                              "AL_IPI, " & _
                                              "PR_REDUCAO, " & _
                                              "NR_QUANTIDADE, " & _
                                              "VL_UNITARIO, " & _
                                              "VL_TOTAL, " & _
                                              "VL_UNITARIO_MOEDA, " & _
                                              "VL_TOTAL_MOEDA, " & _
                                              "PR_PIS, " & _
                                              "PR_COFINS, " & _
                                              "VL_CUSTO, " & _
                                              "DS_OBS, " & _
                                              "DS_MATERIAL, " & _
                                              "DS_UNIDADE, " & _
                                              "CD_CENTRO_CUSTO , " & _
                                              "CD_CONTA_GERENCIAL, " & _
                                              "CD_ORDEM_SERVICO, " & _
                                              "Vl_ICMS," & _
                                              "Vl_IPI, " & _
                                              "VL_BASE_ICMS,CD_CME,VL_BASE_IPI " & _
                                              "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                              "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & .Fields("CD_ITEM").Value & "")

                            ' A cost split is written only for rows with a cost center. It always
                            ' assigns 100 percent and the item's whole VL_TOTAL to that center,
                            ' with origin 20 and this form's name.
                            If IsDBNull(.Fields("CD_CENTRO_CUSTO").Value) = False Then

                                Dim VarConta As String = ""
                                ' A non-numeric management account becomes the SQL literal NULL
                                ' instead of an empty value in the VALUES list.
                                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) = True Then

                                    VarConta = .Fields("CD_CONTA_GERENCIAL").Value.ToString

                                Else ' If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) = True Then

                                    VarConta = "NULL"

                                End If ' If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) = True Then

                                ' VL_TOTAL is rendered with its decimal comma replaced by a point
                                ' so SQL reads it as one number. For example, 1234,56 becomes
                                ' 1234.56 instead of splitting into two values.
                                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS ( CD_LANCAMENTO,      CD_ORIGEM,    CD_ITEM,     DS_NOME_FORMULARIO, " & _
                                            "CD_USUARIO,             CD_USUARIOAT,          CD_EMPRESA,             CD_CENTRO_CUSTO,                                 " & _
                                            "DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL , VL_CUSTO,                                                                            " & _
                                            "DT_ATUALIZACAO,  DT_CADASTRO, DT_PAGAMENTO,    CD_CONTA_GERENCIAL,                                           " & _
                                            "DT_EMISSAO,     DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " & _
                                    String.Format("VALUES(				                {0},   20,", sCod) & i & ",'" & Me.Name & "', " & Codigo_Usuario & ", " & Codigo_Usuario & "," & Codigo_Empresa & "," &
                                    .Fields("CD_CENTRO_CUSTO").Value & ",   GETDATE() ,     GETDATE() ," &
                                    CInt(100) & "," & .Fields("VL_TOTAL").Value.ToString.Replace(",", ".") & ",GETDATE() ,GETDATE(),   NULL       ," &
                                    VarConta & ",GETDATE(),  NULL         , NULL,              NULL,        NULL,       NULL,            NULL," &
                                    i & ",NULL,       NULL)")

                            End If ' If IsDBNull(.Fields("CD_CENTRO_CUSTO").Value) = False Then

                            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                            Application.DoEvents()

                            ' Totals are recomputed after every item, so the header reflects the
                            ' items written so far. The call is repeated once after the loop,
                            ' which also covers an order with no items.
                            ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & sCod)

                            ' sIdCotacao holds the last source quotation handled. Rows carrying
                            ' the same CD_IMPORTACAO one after another trigger the status update
                            ' and the freight additions only once. Because staging was filled from
                            ' a single quotation, this happens on the first item only.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) = True Then

                                If sIdCotacao <> .Fields("CD_IMPORTACAO").Value.ToString Then

                                    sIdCotacao = .Fields("CD_IMPORTACAO").Value

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Cotação."
                                    Application.DoEvents()

                                    ' Status 2 is written to the source quotation inside the same
                                    ' transaction, so a rollback leaves it unchanged.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_COTACAO Set CD_STATUS = 2 WHERE CD_COTACAO = " & sIdCotacao)

                                    'Busca Valor do Frete

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Do Frete."
                                    Application.DoEvents()

                                    ' Freight is added to the order's current VL_FRETE rather than
                                    ' overwriting it. Zero, negative or non-numeric values are
                                    ' skipped. A value of 150,5 is sent as 150.5.
                                    sVL_Frete = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETE", "TBL_COMPRAS_COTACAO", "CD_COTACAO = " & sIdCotacao, "", "")

                                    If IsNumeric(sVL_Frete) = True AndAlso CDbl(sVL_Frete) > 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Frete."
                                        Application.DoEvents()

                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_FRETE = VL_FRETE + " & CDbl(sVL_Frete).ToString.Replace(",", ".") & " WHERE CD_ORDEM_COMPRA = " & sCod)

                                    End If ' If IsNumeric(sVL_Frete) = True AndAlso CDbl(sVL_Frete) > 0 Then

                                    'Busca Valor do Frete AP

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Frete a Pagar."
                                    Application.DoEvents()

                                    ' Freight payable follows the same rule: only a positive
                                    ' numeric VL_FRETEAP is added to the order's existing value.
                                    sVl_FreteAP = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_FRETEAP", "TBL_COMPRAS_COTACAO", "CD_COTACAO = " & sIdCotacao, "", "")

                                    If IsNumeric(sVl_FreteAP) = True AndAlso CDbl(sVl_FreteAP) > 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Frete a Pagar."
                                        Application.DoEvents()

                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_FRETEAP = VL_FRETEAP + " & CDbl(sVl_FreteAP).ToString.Replace(",", ".") & " WHERE CD_ORDEM_COMPRA = " & sCod)

                                    End If ' If IsNumeric(sVl_FreteAP) = True AndAlso CDbl(sVl_FreteAP) > 0 Then

                                    'Busca Outras Despesas

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Outros Valores."
                                    Application.DoEvents()

                                    ' Other expenses follow the same rule: only a positive numeric
                                    ' VL_OUTRAS is added, with the decimal comma converted to a
                                    ' point.
                                    sVl_Outras = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_OUTRAS", "TBL_COMPRAS_COTACAO", "CD_COTACAO = " & sIdCotacao, "", "")

                                    If IsNumeric(sVl_Outras) = True AndAlso CDbl(sVl_Outras) > 0 Then

                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Outros Valores."
                                        Application.DoEvents()

                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET VL_OUTRAS = VL_OUTRAS + " & CDbl(sVl_Outras).ToString.Replace(",", ".") & " WHERE CD_ORDEM_COMPRA = " & sCod)

                                    End If ' If IsNumeric(sVl_Outras) = True AndAlso CDbl(sVl_Outras) > 0 Then

                                End If ' If sIdCotacao <> .Fields("CD_IMPORTACAO").Value.ToString Then

                            End If ' If IsNumeric(.Fields("CD_IMPORTACAO").Value) = True Then

                            ' i advances once per staged row, whether or not a cost split or
                            ' extras were written for that row.
                            i += 1

                            Application.DoEvents()

                            .MoveNext()

                        Loop ' Do While .EOF = False

                    End If ' If .RecordCount > 0 Then

                    Finally

                        Call Fechar_Recordset(TbEstoque_Sub)

                    End Try

                End With ' With TbEstoque_Sub

                TbEstoque_Sub = Nothing

            End If ' If IsNumeric(sCod) = True Then

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' This final totals run happens even when the item loop was skipped, so the header
            ' always gets one recomputation before commit.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_ORDEM_COMPRA " & sCod)

            ' If the commit fails, the transaction is cancelled and the method ends without the
            ' success message or reload.
            If Not Transacao_Finalizar(Me) Then
                Call Transacao_Cancelar(Me)
                Exit Sub
            End If

            MsgBox("ORDEM DE COMPRA GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' The quotation is reloaded so the form shows the status and order link written by
            ' this run.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()

            ' Codigo_Pesquisado is reused to carry the new order code to the order form. It is
            ' assigned from the string sCod by VB's implicit conversion.
            Codigo_Pesquisado = sCod
            sCod = String.Empty
            sIdCotacao = String.Empty

            If Codigo_Pesquisado > 0 Then

                ' frm_Nome and Codigo_Pesquisado are both set before the order form is opened.
                frm_Nome = "CHAMOU_CADASTRO"

                ' An existing order form instance is disposed so that VB's default form instance
                ' is recreated fresh when CentraMDIFilho shows it.
                If frm_Compras_Ordem_Compra.IsDisposed = False Then

                    frm_Compras_Ordem_Compra.Dispose()

                End If ' If frm_Compras_Ordem_Compra.IsDisposed = False Then

                Call CentraMDIFilho(frm_Principal, frm_Compras_Ordem_Compra, 0)

            End If ' If Codigo_Pesquisado > 0 Then

        Catch ex As Exception

            ' Any failure ends the run here. Order rows written since the header insert are rolled
            ' back; staging rows are not removed in this method.
            Call Transacao_Cancelar(Me)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub ' Private Sub Gerar_Ordem_Compra()

    ''' <summary>
    ''' On close, Set_Registro_Bloqueado is called with TbCotacao before that recordset is closed.
    ''' Then the three recordsets are released and Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            Call Set_Registro_Bloqueado(True, 0, TbCotacao, Me)
            ' State 1 is ADO's adStateOpen. Close is called only on open recordsets, since closing
            ' an already closed one raises an error.
            If TbCotacao.State = 1 Then TbCotacao.Close()
            TbCotacao = Nothing

            If TbCotacao_Total.State = 1 Then TbCotacao_Total.Close()
            TbCotacao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub ' Private Sub frm_Compras_Cotacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

End Class ' Public Class frm_Compras_Cotacao
