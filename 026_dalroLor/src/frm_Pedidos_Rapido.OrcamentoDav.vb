' Turns the open order into a DAV quotation. The checks and the status lookup run before any
' transaction. The header, items, services and the order's status change run inside one
' transaction on ConexaoBd.CnBanco. The MD5 records and the payment copy run after the commit.
' Finally the order is reloaded and the quotation screen is opened on the new code.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Pedidos_Rapido

    ''' <summary>
    ''' Generates a DAV quotation (TBL_ORCAMENTOS, origin 19) from the order, as frm_Pedidos does: the
    ''' header with the quotation settings' situation, the items and the services are copied from the
    ''' order's views, the order takes the "generated for quotation" status (created in
    ''' TBL_STATUS_GLOBAL when missing), the payments are copied, and the new quotation is opened. An order
    ''' that already has a quotation, has no products or services, or has fields with errors is refused.
    ''' All the writes are one transaction.
    ''' </summary>
    Private Sub Gera_Orcamento_Dav()
        ' The flag tells the Catch block whether BeginTrans has run, so a rollback is attempted
        ' only on an open transaction.
        Dim Transacao_Aberta As Boolean = False
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Dim Codigo_Pedido As Long = CLng(lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Geração de Orçamento."
            Application.DoEvents()
            ' The status row is searched by its X_ORCAMENTO flag, not by a fixed code.
            Dim Status_Orcamento As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_ORCAMENTO = 1", "", "")
            If Not IsNumeric(Status_Orcamento) Then
                ' The missing status is created outside the transaction, so it stays in
                ' TBL_STATUS_GLOBAL even if the generation is cancelled or fails later.
                Executar_Consulta("INSERT INTO DBO.TBL_STATUS_GLOBAL (CD_USUARIO, CD_USUARIOAT, DS_STATUS, X_ORCAMENTO) VALUES (?, ?, ?, 1)",
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario), "GERADO/FATURADO PARA ORÇAMENTO")
                Status_Orcamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_ORCAMENTO = 1", "", "")
            End If
            ' The method gives up only when the status still cannot be read after the insert.
            If Not IsNumeric(Status_Orcamento) Then
                MsgBox("Status de Geração de Orçamentos não Localizado! Verifique o Cadastro de Status." & vbNewLine &
                       "[Menu / Faturamento / Cadastros / Status]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' This stays empty when there is no quotation configuration row, and the header then
            ' gets a null situation.
            Dim Status_Orcamento_Emitido As String = ""
            Dim Config_Orcamento As DataSet = Get_Configuracoes_Orcamentos()
            If Config_Orcamento.Tables.Count > 0 AndAlso Config_Orcamento.Tables(0).Rows.Count > 0 Then
                Status_Orcamento_Emitido = Config_Orcamento.Tables(0).Rows(0)("CD_STATUS_SITUACAO").ToString
            End If

            ' The order is refused only when both totals are zero or less. Products 0 with
            ' services 150 still pass.
            If CDbl(ed_VlProdutos.Text) <= 0 And CDbl(ed_VlServicos.Text) <= 0 Then
                MsgBox("Nenhum Produto/Serviço Lançado no Pedido Atual!" & vbNewLine &
                       "Impossível Gerar o Orçamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' An order can feed only one quotation, and the existing one's code is shown.
            Dim Rst_Existente As Recordset = Executar_Consulta("SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_PEDIDO = ?", Codigo_Pedido)
            If Not Rst_Existente.EOF Then
                MsgBox("Atenção Orçamento-Dav já gerado com esse pedido!" & vbNewLine &
                       "Código do Lançamento do Orçamento: " & CStr(Rst_Existente.Fields("CD_ORCAMENTO").Value), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Rst_Existente.Close()
                Exit Sub
            End If
            Rst_Existente.Close()

            If MsgBox("Confirma Geração para Orçamento-Dav do pedido atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' With the option on, an observation "Urgente" on order 123 becomes "Urgente - Pedido
            ' Nr. 123", and an empty observation becomes "Pedido Nr. 123".
            Dim Ds_Descricao As String = Trim(txt_OBS.Text)
            If X_Exportar_Cod_Pedido_OBS_NF Then
                Ds_Descricao = If(Ds_Descricao <> "", Ds_Descricao & " - Pedido Nr. " & lbl_Cod.Text, "Pedido Nr. " & lbl_Cod.Text)
            End If
            ' The situation is either a placeholder or a literal NULL in the SQL, so the
            ' placeholder count changes with the configuration.
            Dim Situacao As String = If(IsNumeric(Status_Orcamento_Emitido), "?", "NULL")

            frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Dav."
            Application.DoEvents()

            ConexaoBd.CnBanco.BeginTrans()
            Transacao_Aberta = True

            ' Values follow the order of the placeholders: the description for DS_OBS, then the
            ' situation only when it is numeric, then the order code. With situation 7 and order
            ' 123 this gives {desc, 7, 123}; without a situation it gives {desc, 123}.
            Dim Valores As New List(Of Object) From {Ds_Descricao}
            If IsNumeric(Status_Orcamento_Emitido) Then Valores.Add(CLng(Status_Orcamento_Emitido))
            Valores.Add(Codigo_Pedido)
            ' Origin 19, header status 1, taxes 'Inclusos' and validity '10 Dias' are fixed.
            ' Everything else comes from the order's view, row by row.
            Executar_Consulta(("INSERT INTO DBO.TBL_ORCAMENTOS (" &
                                      "CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_STATUS, CD_ENTIDADE, CD_VENDEDOR_INDICADOR, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, " &
                                      "CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DS_IMPOSTOS, DS_CABECALHO, DS_OBS, DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, " &
                                      "DT_ENTREGA, VL_FRETE, VL_FRETE_FOB, VL_OUTRAS, PR_DESCONTO, VL_DESCONTO, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_ENTIDADE_DIGITADA, VL_ICMS, VL_IPI, " &
                                      "VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITENS, CD_TABELA_PRECO, CD_PEDIDO, CD_STATUS_SITUACAO, NR_PESO_LIQUIDO, NR_QUANTIDADE, NR_PESO_BRUTO, " &
                                      "NR_ITEM_ENDERECO_ENTREGA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, " &
                                      "VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS" & ") " &
                               "SELECT " &
                                      "CD_EMPRESA, CD_FILIAL, 19, 1, CD_CLIENTE, CD_VENDEDOR_INDICADOR, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, " &
                                      "CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, 'Inclusos', DS_CABECALHO_ORCAMENTO, ?, '10 Dias', DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, VL_FRETE, " &
                                      "VL_FRETE_FOB, VL_OUTRAS, PR_DESCONTO, VL_DESCONTO, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_CLIENTE, VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, " &
                                      "VL_DESCONTO_ITENS, CD_TABELA_PRECO, CD_PEDIDO, " & Situacao & ", NR_PESO_LIQUIDO, NR_QUANTIDADE, NR_PESO_BRUTO, NR_ITEM_ENDERECO_ENTREGA_NF, " &
                                      "VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, " &
                                      "VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS" & " " &
                               "FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = ?"),
                              Valores.ToArray())
            ' The new quotation's code is read here and keys the item and service copies that
            ' follow.
            Dim Codigo_Orcamento As Long = Busca_Identity("DBO.TBL_ORCAMENTOS")

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens."
            Application.DoEvents()
            ' Items keep the order's CD_ITEM numbers along with their tax and measurement columns.
            Executar_Consulta("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS (" &
                                      "CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ENTREGA, DT_ATUALIZACAO, NR_QUANTIDADE, " &
                                      "VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_IPI, VL_ICMS, VL_PIS, VL_COFINS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, " &
                                      "PR_DESCONTO, DS_OBS, PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, Al_ICMS_SUBST, " &
                                      "AL_MARGEM_SUBST, PR_REDUCAO, VL_BASE_ICMS, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, " &
                                      "NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, " &
                                      "AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, " &
                                      "VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_IBS_MUNICIPAL, " &
                                      "AL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, " &
                                      "AL_EFETIVA_CBS, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO" & ") " &
                              "SELECT " &
                                      "?, CD_ITEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ENTREGA, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, " &
                                      "VL_TOTAL, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_IPI, VL_ICMS, VL_PIS, VL_COFINS, DS_MOTIVO_VL_UNITARIO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, " &
                                      "PR_COMISSAO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, Al_ICMS_SUBST, AL_MARGEM_SUBST, " &
                                      "PR_REDUCAO, VL_BASE_ICMS, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, " &
                                      "NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, " &
                                      "AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, " &
                                      "VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL, " &
                                      "VL_DIFERIMENTO_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_CBS, " &
                                      "VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO" & " " &
                              "FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?",
                              Codigo_Orcamento, Codigo_Pedido)

            frm_Principal.st_Status.Text = "Aguarde Gerando Serviços."
            Application.DoEvents()
            Executar_Consulta("INSERT INTO DBO.TBL_ORCAMENTOS_SERVICOS (" &
                                      "CD_ORCAMENTO, CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, " &
                                      "AL_ISS, VL_ISS, AL_IRRF, AL_INSS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO_RATEADO" & ") " &
                              "SELECT " &
                                      "?, CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, AL_ISS, " &
                                      "VL_ISS, AL_IRRF, AL_INSS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO_RATEADO" & " " &
                              "FROM DBO.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = ?",
                              Codigo_Orcamento, Codigo_Pedido)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido"
            Application.DoEvents()
            ' The order's status changes in the same transaction as the copies, so the status and
            ' the quotation are committed together.
            Executar_Consulta("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = ? WHERE CD_PEDIDO = ?", CLng(Status_Orcamento), Codigo_Pedido)

            ConexaoBd.CnBanco.CommitTrans()
            Transacao_Aberta = False

            ' The MD5 records are written after the commit, for the header and the services.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Orcamento), "TBL_ORCAMENTOS", "")
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Orcamento), "TBL_ORCAMENTOS_SERVICOS", "")

            ' Payments are copied after the commit and outside the transaction, from the order's
            ' receivables to the new quotation. Both codes are narrowed to Integer.
            Call New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido,
                                                                                        Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber,
                                                                                        CInt(Codigo_Pedido)).CopiarPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, CInt(Codigo_Orcamento), False)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & Codigo_Orcamento, MsgBoxStyle.Information, My.Application.Info.Title)

            ' The order is reloaded first so the screen shows its new status. Codigo_Pesquisado is
            ' then reused for the quotation.
            Codigo_Pesquisado = Codigo_Pedido
            Localizar()

            Codigo_Pesquisado = Codigo_Orcamento
            frm_Nome = "CHAMOU_CADASTRO"
            ' Open quotation screens are disposed so that the screen opened next is a new instance
            ' that reads Codigo_Pesquisado and frm_Nome.
            If Not frm_Orcamentos.IsDisposed Then frm_Orcamentos.Dispose()
            If Not frm_Orcamentos_Balcao.IsDisposed Then frm_Orcamentos_Balcao.Dispose()
            Call Get_Tela_Padrao(1)
        Catch ex As Exception
            ' The rollback runs only between BeginTrans and CommitTrans. Failures after the commit
            ' leave the quotation in place.
            If Transacao_Aberta Then ConexaoBd.CnBanco.RollbackTrans()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
