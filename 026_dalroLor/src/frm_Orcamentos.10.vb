' Copies a loaded quote (TBL_ORCAMENTOS) into a new quote, and renumbers the current user's rows
' in TMP_IMPORTAR_LANCAMENTOS. The copy first runs its checks: a code must be loaded, the status
' must allow copying, the client check must pass, the user must confirm and the minimum sale value
' must hold. It then opens a transaction and inserts the header, each product item and each
' service item with INSERT ... SELECT from the source rows. The new key is stored in the shared
' Codigo_Pesquisado, and every later insert, tax step, total and MD5 call depends on it. After the
' commit, it copies payments, builds tax bases and totals for the new key, and reloads the form.
Imports dalroLor.Funcoes
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports nMivorio.Tools

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Private Sub Copiar_Registro() Handles btn_Copiar.Click
        Try
            ' lbl_Cod holds the source quote code and is pasted into the WHERE clauses below, so a
            ' non-numeric or empty value stops the copy here.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            ' An empty or non-numeric status skips the permission lookup, so the copy is allowed.
            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Permite Cópia."
                System.Windows.Forms.Application.DoEvents()

                ' Reads X_PERMITIR_COPIA for the current status code and casts it to Boolean; a
                ' False value blocks the copy.
                If CType(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_COPIA", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", ""), Boolean) = False Then
                    MsgBox("Situação Atual do Lançamento não Permite Cópia.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub
                End If
            End If

            ' A False result ends the copy without a message from this method.
            If Get_Entidade_Inativa(txt_Cliente.Text, Me.Name) = False Then
                Exit Sub
            End If

            ' Confirmation and the minimum-value check come before the transaction starts, so
            ' cancelling here leaves nothing to roll back.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            If verificaValorMinimoVendaOrcamento(lbl_Cod.Text, txt_Carteira.Text, txt_FrPagto.Text, Me.Name) = False Then
                Exit Sub
            End If

            ' Every write from here up to Transacao_Finalizar happens inside this transaction. If
            ' it cannot start, nothing has been written.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            ' The server date is fetched only when the shared value is not a date yet. Both the
            ' due date and the promotion lookup use it.
            If IsDate(Dt_Servidor_Login) = False Then Dt_Servidor_Login = Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Validando Status."
            System.Windows.Forms.Application.DoEvents()

            ' The copy gets status 1 unless Cod_Status_Padrao holds a number.
            Dim Codigo_Status As Long = 1

            If IsNumeric(Cod_Status_Padrao) = True Then Codigo_Status = Cod_Status_Padrao

            Dim Data_Vencimento As String = ""
            Dim rsSql As ADODB.Recordset
            Dim sSql As String

            ' With login date D and Nr_Dias_Validar_Vencimento = 30, the due date becomes D+30 as
            ' yyMMdd text. If validation is off or the date is invalid, the string stays empty and
            ' the header gets NULL.
            If X_Validar_Vencimento = True Then
                If IsDate(Dt_Servidor_Login) = True Then
                    ' The Date result is stored as text, then parsed back on the next line and
                    ' reformatted as yyMMdd.
                    Data_Vencimento = CDate(Dt_Servidor_Login).AddDays(Nr_Dias_Validar_Vencimento)
                    Data_Vencimento = Format(CDate(Data_Vencimento), "yyMMdd")
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            System.Windows.Forms.Application.DoEvents()

            ' Copies the source header columns but replaces some of them. Status and situation
            ' come from Codigo_Status and Cd_Situacao (or NULL). The due date is the one just
            ' computed. Both user columns get Codigo_Usuario. Cadastro and update get the server
            ' timestamp, emission and delivery get today's date, and CD_ORIGEM_DADOS is fixed at
            ' 1. Copied totals are recomputed later by SP_TOTAL_ORCAMENTOS.
            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_ORCAMENTOS (CD_EMPRESA, CD_FILIAL, " &
                                      "    CD_STATUS,          CD_STATUS_SITUACAO,                                        DT_VENCIMENTO,                                                         CD_OBRA, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR,     CD_USUARIO,             CD_USUARIOAT,       DS_IMPOSTOS, DS_CABECALHO, DS_OBS, DS_VALIDADE, DT_CADASTRO  , DT_ATUALIZACAO, DT_EMISSAO              , DT_ENTREGA              , VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_ENTIDADE_DIGITADA, VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, CD_ORIGEM_DADOS, CD_VENDEDOR_INDICADOR, VL_FCP_ST, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, CD_TABELA_PRECO, NR_ITEM_ENDERECO_ENTREGA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL) " &
                                      "SELECT                          CD_EMPRESA, CD_FILIAL, " & Codigo_Status & ", " & IIf(Trim(Cd_Situacao) <> "", Cd_Situacao, "NULL") & ", " &
                                      IIf(Trim(Data_Vencimento) <> "", "'" & Data_Vencimento & "'", "NULL") & ", CD_OBRA, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_IMPOSTOS, " &
                                      "DS_CABECALHO, DS_OBS, DS_VALIDADE, GETDATE(), GETDATE()     , CONVERT(DATE, GETDATE()), CONVERT(DATE, GETDATE()), VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, VL_DESCONTO, PR_DESCONTO, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_ENTIDADE_DIGITADA, VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, 1              , CD_VENDEDOR_INDICADOR, VL_FCP_ST, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, CD_TABELA_PRECO, NR_ITEM_ENDERECO_ENTREGA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL " &
                                      "FROM DBO.TBL_ORCAMENTOS " &
                                      "WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ") ")

            ' Reads the identity produced by the header insert. It must be set before the item
            ' loops, because each child insert writes it as CD_ORCAMENTO.
            Codigo_Pesquisado = Busca_Identity("TBL_ORCAMENTOS")

            ' Stores an MD5 for the new header right away. It is written again at the end, after
            ' the totals change.
            GravarMD5("CD_ORCAMENTO = " & Codigo_Pesquisado, "TBL_ORCAMENTOS", "")

            rsSql = New ADODB.Recordset
            rsSql.ActiveConnection = ConexaoBd.CnBanco
            ' 3 is the ADO client-side cursor, which makes RecordCount reliable for the checks
            ' below.
            rsSql.CursorLocation = 3

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            System.Windows.Forms.Application.DoEvents()

            With rsSql
                If .State = 1 Then .Close()

                ' Only keys are read here; the columns themselves are copied by the per-row INSERT
                ' ... SELECT, matched on CD_ID.
                sSql = "SELECT CD_ID, CD_MATERIAL, CD_CME, CD_ITEM FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSql, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then
                    Dim promocaoAtualizada As Boolean = False

                    Dim promocao As Promocao = Nothing

                    Dim Qt_Minima$ = ""
                    Dim Qt_Promocao$ = ""

                    Dim ds_Cme$
                    Dim cme As Integer

                    ' One TextBox, never shown, is created once and passed to every
                    ' Get_Produto_Promocao call in the loop.
                    Dim cre As New System.Windows.Forms.TextBox

                    Do While Not .EOF
                        'Carrega Produto Promocional, se Houver
                        Get_Produto_Promocao(Me, False, CType(.Fields("CD_MATERIAL").Value, String), txt_FrPagto.Text, Dt_Servidor_Login, cre, promocaoAtualizada, Qt_Minima, Qt_Promocao, False, promocao)

                        ' The nature code is recomputed from the current client, branch, company
                        ' and material, not copied from the source item. DS_CME and the tax
                        ' classification are then derived from this new code.
                        cme = ObterCodigoNatureza(txt_Cliente.Text, CInt(Codigo_Filial), Codigo_Empresa, rsSql.Fields("CD_MATERIAL").Value)
                        ds_Cme = CType(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & cme, "", ""), String)
                        ' Gives Nothing when cme is zero or less. The ?. operators below then pass
                        ' Nothing to FormatarTexto for both the CST and the classification
                        ' columns.
                        Dim classificacaoTributaria = ObterClassificacaoTributaria(cme)


                        ' Copies one source item by its CD_ID under the new quote code. It keeps
                        ' CD_ITEM and replaces the users, timestamps, CME, DS_CME, CST and
                        ' classification. The source row is read WITH (NOLOCK).
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS (CD_ORCAMENTO,          CD_ITEM, CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, DS_UNIDADE, CD_CME,                    DS_CME,                                      CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, VL_IPI, VL_ICMS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, VL_DESCONTO_RATEADO, DS_OBS, X_PROMOCAO, CD_TABELA_PRECO, VL_OUTRAS, VL_FRETE, VL_FRETE_FOB, X_CANCELADO, X_ALTEROU_DADO_BANCO, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_IPI, Vl_PIS, Vl_COFINS, VL_BASE_PIS, VL_BASE_COFINS, AL_ICMS_ANTIGA, VL_SEGURO, PR_REDUCAO, PR_REDUCAO_ST, PR_COMISSAO, VL_COMISSAO, VL_PRE_EMPREGO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, CD_VENDEDOR, CD_ALMOXARIFADO, NR_SITTRIBUTARIA_ECF, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, CD_CST_IBS_CBS,                                                  CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                                  "SELECT                            " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, " & cme & ", " & FormatarTexto(ds_Cme, Nothing) & ", CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, " &
                                                  "GETDATE(),   GETDATE(),      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, VL_IPI, VL_ICMS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, VL_DESCONTO_RATEADO, DS_OBS, X_PROMOCAO, CD_TABELA_PRECO, VL_OUTRAS, VL_FRETE, VL_FRETE_FOB, X_CANCELADO, X_ALTEROU_DADO_BANCO, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_IPI, Vl_PIS, Vl_COFINS, VL_BASE_PIS, VL_BASE_COFINS, AL_ICMS_ANTIGA, VL_SEGURO, PR_REDUCAO, PR_REDUCAO_ST, PR_COMISSAO, VL_COMISSAO, VL_PRE_EMPREGO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, CD_VENDEDOR, CD_ALMOXARIFADO, NR_SITTRIBUTARIA_ECF, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, " & FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs, Nothing) & ", " & FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria, Nothing) & " FROM DBO.TBL_ORCAMENTOS_ITENS WITH (NOLOCK) WHERE (CD_ID = " & .Fields("CD_ID").Value & ") ")

                        ' Called once per copied product item with the new quote code and the item
                        ' number, tagged ORCAMENTO_ITEM.
                        Atualiza_Registro_D4(Codigo_Pesquisado, rsSql.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", False, 0)

                        .MoveNext()
                    Loop
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
            System.Windows.Forms.Application.DoEvents()

            With rsSql
                If .State = 1 Then .Close()

                ' Services are matched by the source quote code plus CD_ITEM. Unlike products,
                ' they keep the source CD_CME and DS_CME.
                sSql = "SELECT * FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSql, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS_SERVICOS (CD_ORCAMENTO,          CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE,     CD_USUARIO,             CD_USUARIOAT,       CD_CME, DS_CME, CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, VL_ISS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO, PR_DESCONTO, CD_OBRA, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, VL_DESCONTO_RATEADO) " &
                                                  "SELECT                               " & Codigo_Pesquisado & ", CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_CME, DS_CME, CD_VENDEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, VL_ISS, GETDATE(),   GETDATE(),      DS_OBS, VL_DESCONTO, PR_DESCONTO, CD_OBRA, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, VL_DESCONTO_RATEADO FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ") ")

                        ' The same per-item call as for products, tagged ORCAMENTO_SERVICO.
                        Atualiza_Registro_D4(Codigo_Pesquisado, rsSql.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO", False, 0)

                        .MoveNext()
                    Loop
                End If
            End With

            ' Runs only after all items and services exist under the new code. It comes before the
            ' totals procedure, which may depend on its results.
            Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 5)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            System.Windows.Forms.Application.DoEvents()

            ' Recomputes the header totals from the copied children while still inside the
            ' transaction.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_ORCAMENTOS " & Codigo_Pesquisado)

            rsSql.Close()
            rsSql = Nothing

            ' If the commit fails, nothing after this line runs: no payment copy, tax bases,
            ' message or reload.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' Built with the source code from txt_Codigo and copies its receivable payments to
            ' Codigo_Pesquisado. This and the tax steps below run after the commit.
            Dim pagamentoLancamento As New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, txt_Codigo.Text)
            pagamentoLancamento.CopiarPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, Codigo_Pesquisado, False)
            Dim lancamentoImpostoServico As New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(2)
            lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(Codigo_Pesquisado)

            ' The header reform-tax totals and the per-item IRRF are calculated after the service
            ' tax bases are generated on the line before.
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_ORCAMENTOS", Codigo_Pesquisado, txt_Cliente.Text)
            _orcamentoServico.CalcularIrrfItens(Codigo_Pesquisado)
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Localizar()

            ' The MD5s are rewritten after every post-commit recalculation, so they match the
            ' final header, item and service values.
            GravarMD5("CD_ORCAMENTO = " & Codigo_Pesquisado, "TBL_ORCAMENTOS", "")
            GravarMD5("CD_ORCAMENTO = " & Codigo_Pesquisado, "TBL_ORCAMENTOS_ITENS", "")
            GravarMD5("CD_ORCAMENTO = " & Codigo_Pesquisado, "TBL_ORCAMENTOS_SERVICOS", "")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The rollback attempt has its own Try, so a failing cancel cannot hide the original
            ' error sent to Trata_Erros.
            Try

                Transacao_Cancelar(Me)
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The Integer cme reaches this String parameter by implicit conversion. Codes that convert to
    ''' zero or less return Nothing without calling the classification service.
    ''' </summary>
    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria
        If codigoNaturezaCme.ToInt <= 0 Then Return Nothing

        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt)
    End Function

    ''' <summary>
    ''' Renumbers CD_ITEM as 1, 2, 3... over the current user's rows in TMP_IMPORTAR_LANCAMENTOS.
    ''' The order is the one the SELECT returns, since it has no ORDER BY, so three rows get 1, 2
    ''' and 3.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            System.Windows.Forms.Application.DoEvents()

            Dim rsSql As New ADODB.Recordset, sSql$
            Dim rs As ADODB.Recordset

            ' rs and rsSql point to the same Recordset, so closing rsSql later closes the one
            ' opened through rs.
            rs = rsSql

            rs.ActiveConnection = ConexaoBd.CnBanco
            rs.CursorLocation = 3

            sSql = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

            rs.Open(sSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            ' Clears the shared Codigo_Pesquisado, which Copiar_Registro also uses for the key of
            ' a new quote.
            Codigo_Pesquisado = 0

            sSql = String.Empty

            If rs.RecordCount > 0 Then
                rs.MoveFirst()

                Dim i As Long = 1

                Do While Not rs.EOF
                    ' The recordset is read-only, so each row is updated through the connection,
                    ' one statement per row, matched on CD_ID.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & i & " WHERE CD_ID = " & rs.Fields("CD_ID").Value)

                    i += 1

                    rs.MoveNext()
                Loop
            End If

            ' Reached whether or not any rows were found. An error jumps straight to Trata_Erros
            ' and skips this close.
            rsSql.Close()
            rsSql = Nothing

            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
