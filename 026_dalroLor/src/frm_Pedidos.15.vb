' Copies the sales order shown on the form into a new order by running INSERT ... SELECT
' statements against the source order's rows. The header is copied first, and its new key is read
' back into Codigo_Pesquisado, which every later statement uses as CD_PEDIDO. Products are copied
' one by one after a stock check, and services are copied in a loop. Payments, commissions and
' technical information are then copied in bulk, followed by total and tax recalculation and a
' call to Localizar. Each stage writes to the main form's status bar and calls DoEvents so the
' label repaints while the statements run.
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Windows.Controls
Imports Extensao.Reflexao
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.Telas.Negociacao
Imports Mivorio.Empresarial.Design.ViewModels.Vendas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Telas.Estoque
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enumeradores
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops without writing anything unless a numeric source code is loaded, the customer check
    ''' passes, the user confirms and the minimum-value check passes. Only after that does any
    ''' database write happen.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' Assigned only after products and services are copied, because payments must point at
            ' the new order key.
            Dim _Pagamento_Servico As PagamentoLancamentoServico

            ' lbl_Cod.Text is concatenated straight into every SELECT below, so this numeric test
            ' is also what keeps those WHERE clauses well formed. An empty label means no order is
            ' loaded.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' When this returns False for the customer code in txt_Cliente, the copy is abandoned
            ' before the confirmation prompt and before any insert.
            If Not Funcoes.Get_Entidade_Inativa(txt_Cliente.Text, Name) Then Exit Sub
            ' A YesNo box, so No is the only way to back out here.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' The check runs against the source order's code with the carteira and payment-form
            ' codes currently in the text boxes. A False result exits with nothing written.
            If Funcoes.verificaValorMinimoVendaPedido(CInt(lbl_Cod.Text), txt_Carteira.Text, txt_FrPagto.Text, Me.Name) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()

            ' The column list and the SELECT list match by position, so any new column must be
            ' added to both at the same place. Most values are copied, with these exceptions: both
            ' user columns get Codigo_Usuario, CD_STATUS becomes 1, DT_EMISSAO and DT_ENTREGA
            ' become today's date without time, the audit dates get GETDATE(), and CD_ORIGEM_DADOS
            ' becomes 1. Copied totals are later recomputed by SP_TOTAL_PEDIDOS.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS " &
                            "(CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_VEICULO, CD_FRETE, CD_MOEDA, " &
                             "    CD_USUARIO, " &
                             "            CD_USUARIOAT, " &
                             "      CD_STATUS, CD_TIPO_PEDIDO, CD_OBRA, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, DT_EMISSAO              , DT_ENTREGA              , DT_CADASTRO, DT_ATUALIZACAO,  DS_OBS, DS_DESTINO, NR_ITENS, VL_FRETE, VL_FRETE_FOB, VL_TOTAL, CD_CLIENTE, NR_ORDEM_CARGA, DT_CARREGAMENTO, CD_EMPRESA, CD_FILIAL, DS_ATENCAO, PR_DESCONTO, VL_DESCONTO, CD_TRANSPORTADOR, NR_ORDEM_COMPRA, VL_PRODUTOS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_PIS, VL_COFINS, VL_PRE_EMPREGO, CD_TRANSPORTADOR_REDESPACHO, DS_CLASSIFICACAO, NR_QUANTIDADE, VL_OUTRAS, CD_PRAZO_ENTREGA, VL_MATERIAIS, VL_SERVICOS, VL_INSS, VL_CSLL, VL_PIS_SERVICOS, VL_COFINS_SERVICOS, VL_IMPOSTO_RETIDO_SERVICOS, Vl_ISS, VL_IRRF, VL_BASE_ISS, CD_NEGOCIADOR, DS_VALIDADE, DS_IMPOSTOS, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_COTACAO, VL_DESCONTO_ITENS, VL_DESCONTO_SERVICO, DS_OBS_INTERNA, CD_ORIGEM_DADOS, NR_QUILOMETRAGEM_INICIAL, NR_QUILOMETRAGEM_FINAL, VL_FCP_ST, NR_ITEM_ENDERECO_ENTREGA_NF ,CD_TABELA_PRECO, CD_ENTIDADE_INTERMEDIADOR, CD_INTERMEDIADOR_PAGAMENTO, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS )" &
                            "SELECT                       CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_VEICULO, CD_FRETE, CD_MOEDA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", 1,         CD_TIPO_PEDIDO, CD_OBRA, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CONVERT(DATE, GETDATE()), CONVERT(DATE, GETDATE()), GETDATE()  , GETDATE()     ,  DS_OBS, DS_DESTINO, NR_ITENS, VL_FRETE, VL_FRETE_FOB, VL_TOTAL, CD_CLIENTE, NR_ORDEM_CARGA, DT_CARREGAMENTO, CD_EMPRESA, CD_FILIAL, DS_ATENCAO, PR_DESCONTO, VL_DESCONTO, CD_TRANSPORTADOR, NR_ORDEM_COMPRA, VL_PRODUTOS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_PIS, VL_COFINS, VL_PRE_EMPREGO, CD_TRANSPORTADOR_REDESPACHO, DS_CLASSIFICACAO, NR_QUANTIDADE, VL_OUTRAS, CD_PRAZO_ENTREGA, VL_MATERIAIS, VL_SERVICOS, VL_INSS, VL_CSLL, VL_PIS_SERVICOS, VL_COFINS_SERVICOS, VL_IMPOSTO_RETIDO_SERVICOS, Vl_ISS, VL_IRRF, VL_BASE_ISS, CD_NEGOCIADOR, DS_VALIDADE, DS_IMPOSTOS, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_COTACAO, VL_DESCONTO_ITENS, VL_DESCONTO_SERVICO, DS_OBS_INTERNA, 1              ,  NR_QUILOMETRAGEM_INICIAL, NR_QUILOMETRAGEM_FINAL, VL_FCP_ST, NR_ITEM_ENDERECO_ENTREGA_NF,CD_TABELA_PRECO, CD_ENTIDADE_INTERMEDIADOR, CD_INTERMEDIADOR_PAGAMENTO, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS  FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")")

            ' Must run directly after the header insert so that it reads that row's key.
            ' Codigo_Pesquisado is not local, so the new code stays on the form after this method
            ' ends.
            Codigo_Pesquisado = Busca_Identity("TBL_PEDIDOS")
            ' A client-side cursor makes RecordCount return the real row count, which the
            ' RecordCount > 0 tests below rely on.
            Dim rstItens As New ADODB.Recordset With {
                .ActiveConnection = CnBanco,
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            }
            Dim rstFiltro As String
            Dim strData_Validade As String

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With rstItens
                ' The recordset is reused for each child table, so it is closed before
                ' Abrir_RecordSet opens it again.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                rstFiltro = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text
                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, rstItens, rstFiltro)
                rstFiltro = String.Empty
                ' Reset before the loop. The If/Else inside the loop then sets it fresh for every
                ' row, so one product's lot never carries over to the next.
                strData_Validade = ""

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' Only a numeric CD_LOTE is passed to the stock check. A null or
                        ' non-numeric lot is sent as an empty string.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then
                            strData_Validade = .Fields("CD_LOTE").Value
                        Else
                            strData_Validade = ""
                        End If

                        ' Each product is stock-checked against the new order before its own
                        ' insert. A False result removes the new order's items and header and then
                        ' leaves the method, so services, payments, commissions, the total
                        ' recalculation and the success message are all skipped.
                        If Not Validar_Estoque(.Fields("CD_MATERIAL").Value, Codigo_Pesquisado, strData_Validade) Then
                            ' Items are deleted before the header, removing the products already
                            ' copied in earlier passes of this loop. Both deletes use a parameter
                            ' rather than concatenation.
                            Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = ?", CLng(Codigo_Pesquisado))
                            Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?", CLng(Codigo_Pesquisado))
                            Exit Sub
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
                        Application.DoEvents()

                        ' The recordset only supplies CD_ITEM. The row data itself comes from a
                        ' fresh SELECT on the source order, so the new items keep the same item
                        ' numbers. Users and audit dates are replaced, while everything else is
                        ' copied as stored, including NR_QUANTIDADE_FATURADA.
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS " &
                                        "(CD_PEDIDO,             CD_ITEM, CD_MATERIAL,   CD_USUARIO,            CD_USUARIOAT,        DT_CADASTRO, DT_ATUALIZACAO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_PESO, DS_MOTIVO_VL_UNITARIO, CD_LOTE, CD_ALMOXARIFADO, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR,	DT_ENTREGA, CD_TIPO_EMBALAGEM, AL_ICMS, PR_REDUCAO, AL_IPI, CD_CME, DS_OBS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_FRETE_FOB, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_PRE_EMPREGO, VL_ROYLATIE, DS_CME, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, CD_ENTIDADE_VENDA_ORDEM, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_QUANTIDADE_VOLUME, NR_PESO_LIQUIDO_VOLUME, NR_PESO_BRUTO_VOLUME, NR_VOLUME, DS_UNIDADE_VOLUME, CD_ID_VOLUME, X_PROMOCAO, CD_TABELA_PRECO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, NR_QUANTIDADE_FATURADA, VL_UNITARIO_VENDA, AL_ICMS_ANTIGA, VL_BASE_II, VL_II, PR_REDUCAO_ST, CD_CLASSIFICACAO_ENTIDADE, VL_M2, VL_BASE_PIS, VL_BASE_COFINS, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, VL_RECEITA_PIS_COFINS, CD_UNIDADE_INDICE, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_DESCONTO_CASCATA, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA, VL_UNITARIO_SEM_TROCA, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO ,AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS )" &
                                        "SELECT                         " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(),   GETDATE(),    DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_PESO, DS_MOTIVO_VL_UNITARIO, CD_LOTE, CD_ALMOXARIFADO, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, DT_ENTREGA, CD_TIPO_EMBALAGEM, AL_ICMS, PR_REDUCAO, AL_IPI, CD_CME, DS_OBS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_FRETE_FOB, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_PRE_EMPREGO, VL_ROYLATIE, DS_CME, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, CD_ENTIDADE_VENDA_ORDEM, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_QUANTIDADE_VOLUME, NR_PESO_LIQUIDO_VOLUME, NR_PESO_BRUTO_VOLUME, NR_VOLUME, DS_UNIDADE_VOLUME, CD_ID_VOLUME, X_PROMOCAO, CD_TABELA_PRECO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, NR_QUANTIDADE_FATURADA, VL_UNITARIO_VENDA, AL_ICMS_ANTIGA, VL_BASE_II, VL_II, PR_REDUCAO_ST, CD_CLASSIFICACAO_ENTIDADE, VL_M2, VL_BASE_PIS, VL_BASE_COFINS, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, VL_RECEITA_PIS_COFINS, CD_UNIDADE_INDICE, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_DESCONTO_CASCATA, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA, VL_UNITARIO_SEM_TROCA, CD_OBRA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO ,AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & rstItens.Fields("CD_ITEM").Value & ")")

                        ' Without MoveNext the loop would insert the same item again and again
                        ' until the key conflicted.
                        .MoveNext()
                    Loop
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
            Application.DoEvents()

            ' Services use the same recordset and the same close-then-open pattern. Unlike
            ' products, they get no stock check, so nothing in this loop can undo the copy.
            With rstItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                rstFiltro = "SELECT * FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text
                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, rstItens, rstFiltro)
                rstFiltro = String.Empty

                ' An order with no services skips the loop, and the method continues to payments.
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' Each service is copied with the same CD_ITEM under the new order. Only
                        ' the user columns and the two audit dates are replaced.
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS " &
                                        "(CD_PEDIDO,             CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR,     CD_USUARIO,             CD_USUARIOAT,       DS_CME, DS_SERVICO, DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, VL_INSS, VL_ISS_RETIDO, VL_IRRF, DT_CADASTRO, DT_ATUALIZACAO, DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, CD_OBRA, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO )" &
                                        "SELECT                            " & Codigo_Pesquisado & ", CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_CME, DS_SERVICO, DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, VL_INSS, VL_ISS_RETIDO, VL_IRRF, GETDATE(), GETDATE(),        DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, CD_OBRA, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        .MoveNext()
                    Loop
                End If
            End With

            ' Here the source order is identified by txt_Codigo.Text, while every SQL statement
            ' uses lbl_Cod.Text, so the two controls must hold the same order code at this point.
            _Pagamento_Servico = New PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, txt_Codigo.Text)


            ' The copied payment entries are attached to the new order key in Codigo_Pesquisado.
            _Pagamento_Servico.CopiarPagamentos(OrigemPagamento.Pedido, Codigo_Pesquisado, False)
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Comissões."
            Application.DoEvents()


            ' Every item commission row of the source order is copied in one statement. Unlike
            ' items and services, CD_USUARIO, CD_USUARIOAT and both dates are kept from the source
            ' rows. CD_ITEM_PEDIDO is copied unchanged, which matches because item numbers were
            ' preserved above.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES " &
                            "(CD_PEDIDO,             CD_ITEM_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO)" &
                            "SELECT                                   " & Codigo_Pesquisado & ", CD_ITEM_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")")

            Dim sqlComando As New StringBuilder

            ' AppendLine puts a line break between the column list and the SELECT, which SQL
            ' treats as whitespace, so the two parts still form one statement.
            sqlComando.AppendLine("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS_COMISSOES " &
                                    "(           CD_PEDIDO, CD_ITEM_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO)")
            sqlComando.AppendLine($"                                       SELECT  {Codigo_Pesquisado}, CD_ITEM_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO FROM DBO.TBL_PEDIDOS_SERVICOS_COMISSOES WHERE (CD_PEDIDO = {lbl_Cod.Text})")

            ' This statement goes through RepositorioBaseEmpresarial rather than CnBanco, so it
            ' runs on whatever connection that repository uses.
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(sqlComando.ToString)

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Informações Máquinas."
            Application.DoEvents()

            ' Technical details for all items are copied in one pass, keeping the source users and
            ' dates, like the commission rows.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS " &
                            "(CD_PEDIDO,             CD_ITEM, CD_USUARIO, CD_USUARIOAT, DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME)" &
                            "SELECT                                              " & Codigo_Pesquisado & ", CD_ITEM, CD_USUARIO, CD_USUARIOAT, DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME FROM DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            ' Runs only after every child table has been copied, because the totals it computes
            ' for the new header come from those rows.
            CnBanco.Execute("SP_TOTAL_PEDIDOS " & Codigo_Pesquisado)

            ' After the services loop the recordset is still open. It is closed and released here,
            ' on the success path only.
            rstItens.Close()
            rstItens = Nothing

            ' The new order's code goes to Verifica_Regra_Impostos together with the form itself.
            Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 3)


            ' Header totals on TBL_PEDIDOS for the new order are calculated using the customer in
            ' txt_Cliente. The service tax bases and the item IRRF follow, in that order, after
            ' the totals procedure has run.
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", Codigo_Pesquisado, txt_Cliente.Text)
            Dim lancamentoImpostoServico = New LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido)

            lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(Codigo_Pesquisado)
            _pedidoServico.CalcularIrrfItens(Codigo_Pesquisado)

            ' Reached only when no stock check failed and no statement threw.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar runs after the user dismisses the success message, with Codigo_Pesquisado
            ' already holding the new order's code.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure from any stage lands here with the method and form names. Rows inserted
            ' before the failure are left in place, because this handler only reports the error.
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

End Class
