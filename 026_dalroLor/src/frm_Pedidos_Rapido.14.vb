' Copies the order whose key is shown in lbl_Cod into a new order, together with its child rows.
' Copiar_Registro runs its checks first, then copies the header with an INSERT...SELECT and reads
' the new key into the shared Codigo_Pesquisado. Items, services, commissions and
' technical-information rows are then copied under that key. Payments are copied by a business
' service, then totals and tax bases are computed for the new order and the form runs Localizar.
' Progress appears on the main form's status bar, and any exception goes to Trata_Erros.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities.Cadastros.TabelaPreco
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Cadastros.CentrodeCusto
Imports Mivorio.Empresarial.Bibliotecas.Helpers.Extension
Imports Mivorio.Empresarial.Entities.Cadastros.Entidades
Imports Mivorio.Empresarial.Bibliotecas.DateTimeHelpers
Imports Mivorio.Empresarial.Entities.CRM.LinhaDeProduto
Imports Mivorio.Empresarial.Bibliotecas.UIHelpers
Imports Mivorio.Empresarial.Entities.Seguranca
Imports Mivorio.Empresarial.Entities.Faturamento.RegraFatura
Imports Mivorio.Empresarial.Design.ViewModels.Enum

Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the loaded order. No row is written until all four checks pass.
    ''' </summary>
    Private Sub Copiar_Registro()

        ' Starts as Nothing so the Finally block can always pass it, even after an early Exit Sub
        ' or an exception raised before the Recordset is created.
        Dim rst As Recordset = Nothing

        Try

            ' lbl_Cod holds the source order key, which is concatenated into every WHERE clause
            ' below. A non-numeric value means no order is loaded.
            If IsNumeric(lbl_Cod.Text) = False Then

                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            End If

            ' A False result from Get_Entidade_Inativa for the client ends the copy without any
            ' message from this method.
            If Get_Entidade_Inativa(txt_Cliente.Text, Me.Name) = False Then

                Exit Sub

            End If

            ' Style 36 is Yes/No buttons (4) plus the question icon (32). A return of 7 means the
            ' user chose No.
            If MsgBox("Confirma Copiar Registro Atual?", 36, My.Application.Info.Title) = 7 Then

                Exit Sub

            End If

            ' The minimum-sale check uses the source order, portfolio and payment form. False
            ' stops the copy before anything is inserted.
            If verificaValorMinimoVendaPedido(lbl_Cod.Text, txt_Carteira.Text, txt_FrPagto.Text, Me.Name) = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."

            ' DoEvents lets the status bar repaint before the long, blocking database calls that
            ' follow.
            Application.DoEvents()

            ' The header is copied column for column, except that both user columns get
            ' Codigo_Usuario, CD_STATUS gets 1, both dates get GETDATE() and CD_ORIGEM_DADOS gets
            ' 1. CD_PEDIDO is absent from the column list, and the new key is read back next. The
            ' column list and the SELECT list must stay aligned, so a new column goes into both at
            ' the same position.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS " &
                            "(CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_MOEDA, " &
                            "    CD_USUARIO,             CD_USUARIOAT,       CD_STATUS, CD_OBRA, CD_VENDEDOR, DT_EMISSAO, DT_ENTREGA, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, DS_DESTINO, NR_ITENS, VL_FRETE, VL_FRETE_FOB, VL_TOTAL, CD_CLIENTE, NR_ORDEM_CARGA, DT_CARREGAMENTO, CD_EMPRESA, CD_FILIAL, DS_ATENCAO, PR_DESCONTO, VL_DESCONTO, CD_TRANSPORTADOR, NR_ORDEM_COMPRA, VL_PRODUTOS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_PIS, VL_COFINS, VL_PRE_EMPREGO, CD_TRANSPORTADOR_REDESPACHO, DS_CLASSIFICACAO, NR_QUANTIDADE, VL_OUTRAS, CD_PRAZO_ENTREGA, VL_MATERIAIS, VL_SERVICOS, VL_INSS, VL_CSLL, VL_PIS_SERVICOS, VL_COFINS_SERVICOS, VL_IMPOSTO_RETIDO_SERVICOS, Vl_ISS, VL_IRRF, VL_BASE_ISS, CD_NEGOCIADOR, DS_VALIDADE, DS_IMPOSTOS, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_COTACAO, VL_DESCONTO_ITENS, DS_OBS_INTERNA, CD_ORIGEM_DADOS, " &
                            " VL_FRETE_UNITARIO, CD_TIPO_PEDIDO, CD_TABELA_PRECO, NR_ITEM_ENDERECO_ENTREGA_NF, " &
                            "VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS )" &
                            "SELECT                       CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_MOEDA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", 1,         CD_OBRA, CD_VENDEDOR, DT_EMISSAO, DT_ENTREGA, GETDATE(),   GETDATE(),      DS_OBS, DS_DESTINO, NR_ITENS, VL_FRETE, VL_FRETE_FOB, VL_TOTAL, CD_CLIENTE, NR_ORDEM_CARGA, DT_CARREGAMENTO, CD_EMPRESA, CD_FILIAL, DS_ATENCAO, PR_DESCONTO, VL_DESCONTO, CD_TRANSPORTADOR, NR_ORDEM_COMPRA, VL_PRODUTOS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_PIS, VL_COFINS, VL_PRE_EMPREGO, CD_TRANSPORTADOR_REDESPACHO, DS_CLASSIFICACAO, NR_QUANTIDADE, VL_OUTRAS, CD_PRAZO_ENTREGA, VL_MATERIAIS, VL_SERVICOS, VL_INSS, VL_CSLL, VL_PIS_SERVICOS, VL_COFINS_SERVICOS, VL_IMPOSTO_RETIDO_SERVICOS, Vl_ISS, VL_IRRF, VL_BASE_ISS, CD_NEGOCIADOR, DS_VALIDADE, DS_IMPOSTOS, NR_PESO_BRUTO, NR_PESO_LIQUIDO, VL_COTACAO, VL_DESCONTO_ITENS, DS_OBS_INTERNA, 1              , " &
                            " VL_FRETE_UNITARIO, CD_TIPO_PEDIDO, CD_TABELA_PRECO, NR_ITEM_ENDERECO_ENTREGA_NF, " &
                            "VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS " &
                            " FROM DBO.TBL_PEDIDOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")")

            ' Every later step uses this value as the new order's key: child inserts, the payment
            ' copy, SP_TOTAL_PEDIDOS, the tax steps and Localizar. It must be read right after the
            ' header insert.
            Codigo_Pesquisado = Busca_Identity("TBL_PEDIDOS")

            rst = New Recordset

            rst.ActiveConnection = CnBanco
            ' A client-side cursor gives a real RecordCount, which the two RecordCount > 0 checks
            ' rely on.
            rst.CursorLocation = CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."

            Application.DoEvents()

            Dim sSql As String

            With rst

                ' State 1 is adStateOpen. The same Recordset object is reopened for services
                ' later, so it must be closed first.
                If .State = 1 Then .Close()

                sSql = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                ' Abrir_RecordSet receives the method and form names along with the Recordset and
                ' the query.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, sSql)

                sSql = String.Empty

                ' The Recordset only supplies CD_ITEM values. Each row's data is copied by the
                ' INSERT...SELECT, and an order with no items inserts nothing here.
                If .RecordCount > 0 Then

                    Do Until .EOF

                        ' For example, source order 120 with items 1 and 2 and Codigo_Pesquisado
                        ' 345 gives two inserts, producing items (345,1) and (345,2). Their user
                        ' columns become Codigo_Usuario and both dates become now, while every
                        ' other column, NR_QUANTIDADE_FATURADA included, is copied unchanged.
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS (CD_PEDIDO,            CD_ITEM, CD_MATERIAL,   CD_USUARIO,            CD_USUARIOAT,        DT_CADASTRO, DT_ATUALIZACAO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_PESO, DS_MOTIVO_VL_UNITARIO, CD_LOTE, CD_ALMOXARIFADO, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, DT_ENTREGA, CD_TIPO_EMBALAGEM, AL_ICMS, PR_REDUCAO, AL_IPI, CD_CME, DS_OBS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_PRE_EMPREGO, VL_ROYLATIE, DS_CME, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, CD_ENTIDADE_VENDA_ORDEM, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_QUANTIDADE_VOLUME, NR_PESO_LIQUIDO_VOLUME, NR_PESO_BRUTO_VOLUME, NR_VOLUME, DS_UNIDADE_VOLUME, CD_ID_VOLUME, X_PROMOCAO, CD_TABELA_PRECO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, NR_QUANTIDADE_FATURADA, VL_UNITARIO_VENDA, AL_ICMS_ANTIGA, VL_BASE_II, VL_II, PR_REDUCAO_ST, CD_CLASSIFICACAO_ENTIDADE, VL_M2, VL_BASE_PIS, VL_BASE_COFINS, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_FRETE_FOB, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, VL_RECEITA_PIS_COFINS, CD_UNIDADE_INDICE, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_DESCONTO_CASCATA, CD_USUARIO_AUTORIZOU_DESCONTO, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO,AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS )" &
                                     "SELECT                        " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(),   GETDATE(),    DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_PESO, DS_MOTIVO_VL_UNITARIO, CD_LOTE, CD_ALMOXARIFADO, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, DT_ENTREGA, CD_TIPO_EMBALAGEM, AL_ICMS, PR_REDUCAO, AL_IPI, CD_CME, DS_OBS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_PRE_EMPREGO, VL_ROYLATIE, DS_CME, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, CD_ENTIDADE_VENDA_ORDEM, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_QUANTIDADE_VOLUME, NR_PESO_LIQUIDO_VOLUME, NR_PESO_BRUTO_VOLUME, NR_VOLUME, DS_UNIDADE_VOLUME, CD_ID_VOLUME, X_PROMOCAO, CD_TABELA_PRECO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, NR_QUANTIDADE_FATURADA, VL_UNITARIO_VENDA, AL_ICMS_ANTIGA, VL_BASE_II, VL_II, PR_REDUCAO_ST, CD_CLASSIFICACAO_ENTIDADE, VL_M2, VL_BASE_PIS, VL_BASE_COFINS, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_FRETE_FOB, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, VL_RECEITA_PIS_COFINS, CD_UNIDADE_INDICE, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, DS_DESCONTO_CASCATA, CD_USUARIO_AUTORIZOU_DESCONTO, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO,AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS " &
                                     "FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Without MoveNext, EOF is never reached and the loop repeats the same
                        ' item.
                        .MoveNext()

                    Loop

                End If

            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."

            Application.DoEvents()

            With rst

                ' Closes the items result before the same object is reopened for services.
                If .State = 1 Then .Close()

                sSql = "SELECT * FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then

                    Do Until .EOF

                        ' Services follow the item pattern. Here the two GETDATE() values sit in
                        ' the middle of the list, matching DT_CADASTRO and DT_ATUALIZACAO, and
                        ' CD_ITEM keeps its source value.
                        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_SERVICOS (CD_PEDIDO,             CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR,     CD_USUARIO,             CD_USUARIOAT,       DS_CME, DS_SERVICO, DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_INSS, VL_ISS_RETIDO, VL_IRRF, DT_CADASTRO, DT_ATUALIZACAO, DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO )" &
                                     "SELECT                            " & Codigo_Pesquisado & ", CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_CME, DS_SERVICO, DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_INSS, VL_ISS_RETIDO, VL_IRRF, GETDATE(),   GETDATE(),      DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO " &
                                     "FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        .MoveNext()

                    Loop

                End If

            End With


            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Comissões."

            Application.DoEvents()

            ' A single set-based insert copies all commission rows. Unlike items, CD_USUARIO,
            ' CD_USUARIOAT and both dates keep the source values. CD_ITEM_PEDIDO is copied as is,
            ' which matches the copied items because they keep their CD_ITEM numbers.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_COMISSOES (CD_PEDIDO,             CD_ITEM_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO)" &
                            "SELECT                                   " & Codigo_Pesquisado & ", CD_ITEM_PEDIDO, CD_ITEM, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO " &
                            "FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")")


            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Informações Máquinas."

            Application.DoEvents()

            ' Technical-information rows are also copied in one statement and keep their original
            ' user and date columns.
            CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS (CD_PEDIDO,             CD_ITEM, CD_USUARIO, CD_USUARIOAT, DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME)" &
                            "SELECT                                              " & Codigo_Pesquisado & ", CD_ITEM, CD_USUARIO, CD_USUARIOAT, DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME " &
                            "FROM DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")")

            ' PagamentoLancamentoServico is built for order-origin receivables, using the integer
            ' value of txt_Codigo as the source, and copies into the new key with False as the
            ' third argument. A non-integer txt_Codigo throws into Catch after every row above has
            ' been written.
            Call New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CType(txt_Codigo.Text, Integer)).CopiarPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, CInt(Codigo_Pesquisado), False)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."

            Application.DoEvents()

            ' SP_TOTAL_PEDIDOS runs on the new key only after all child rows exist, so the stored
            ' procedure sees the copied items and services.
            CnBanco.Execute("SP_TOTAL_PEDIDOS " & Codigo_Pesquisado)

            ' On the success path the Recordset is closed and released here, so Fechar_Recordset
            ' later receives Nothing.
            rst.Close()
            rst = Nothing

            ' Verifica_Regra_Impostos runs for the new order, after totals, with 3 as the third
            ' argument.
            Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 3)

            ' Service tax bases are generated for the new order as the last write step.
            Call New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.Pedido).GerarBaseCalculoImpostosServicos(CInt(Codigo_Pesquisado))

            ' Style 64 shows the information icon.
            MsgBox("Cópia Efetuada com Sucesso!", 64, My.Application.Info.Title)

            ' Localizar runs while Codigo_Pesquisado holds the new order's key.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The error text carries the method name. The status bar keeps the last progress
            ' message, because "Pronto." is only set on success.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name, Nothing)

        Finally

            ' This runs on every exit path, including early Exit Sub calls made while rst is still
            ' Nothing, and after an exception while the Recordset may still be open.
            Fechar_Recordset(rst)

        End Try

    End Sub

End Class
