' Copies the sales invoice currently loaded in frm_Notas_Faturamento into a new invoice by running
' a chain of SQL statements on the shared ADODB connection ConexaoBd.CnBanco. Copiar_Registro
' first checks four things in turn: a record is loaded, the user may copy, the client passes
' Get_Entidade_Inativa, and the user confirms. It then inserts the header, reads the new key into
' Variaveis.Codigo_Pesquisado, and uses that key for every child copy: product items, services,
' grouped commissions, optional messages, currency conversions and payments. Stored procedures and
' tax services then recompute totals and taxes on the copy, the status bar reports each stage, and
' Localizar runs at the end.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Metodos"

#Region "Copia"


    ''' <summary>
    ''' The source key comes from lbl_Cod.Text throughout, except for the payment copy, which reads
    ''' txt_Codigo.Text. Nothing is returned; the user learns of success or failure only through
    ''' message boxes and Trata_Erros.
    ''' </summary>
    Private Sub Copiar_Registro()
        ' Rst is reused three times: for the items list, for the services list, and for a final
        ' check on items. Rst_Conversao holds the conversion rows. The Finally block closes either
        ' one if it is still open.
        Dim Rst As ADODB.Recordset = Nothing
        Dim Rst_Conversao As ADODB.Recordset = Nothing
        Dim Sqll As String

        Try
            ' lbl_Cod.Text is later passed to CInt and concatenated into many SQL strings, so a
            ' label that is not numeric stops the method here before anything is written.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Exit Sub
            ElseIf Not X_Permitir_Copiar_NF_Venda Then
                MsgBox("Usuário sem permissão para efetuar cópia de NF de venda!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Loading_Fim(False)
                Exit Sub

            ElseIf Not Get_Entidade_Inativa(txt_Cliente.Text, Me.Name) Then

                Exit Sub
            ElseIf MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub
            End If

            ' The flag is cleared before any write and stays False however the method exits
            ' afterwards.
            X_Faturar_Automaticamente = False

            ' The service is built over the source record's key; only the period call on the next
            ' line is used from it.
            Dim serv As New LancamentoServico(Of NotaFiscal.NotaFiscal)(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))

            ' The return value is discarded. If this raises PeriodoContabilFechadoExcecao, the
            ' first Catch shows the message and nothing has been inserted, because every write
            ' comes after this line.
            serv.RetornarDataEmissaoConformePeriodoContabil()

            ' Each stage sets the status text and then calls DoEvents, so the label repaints
            ' before the next long database statement blocks the form.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            Application.DoEvents()

            ' One INSERT...SELECT copies the header row. CD_STATUS is forced to 1 through {0};
            ' DT_EMISSAO, DT_COMPETENCIA and DT_SAIDA become today's date; HR_SAIDA becomes the
            ' current time; DT_CADASTRO and DT_ATUALIZACAO take GETDATE(). CD_LANCAMENTO is not in
            ' the column list, so the new row's key does not come from the source. CD_USUARIO and
            ' CD_USUARIOAT keep the source values here, whereas the child tables below take
            ' Codigo_Usuario. Both column lists must keep the same count and order.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " &
                             "(CD_EMPRESA, CD_FILIAL, CD_TABELA_CONTABIL, CD_SERIE, CD_SERIE_NF, CD_SINTEGRA, CD_CONVENIO, CD_STATUS, " &
                             "                         CD_CARTEIRA, CD_PEDIDO, CD_ORDEM_SERVICO, DT_EMISSAO              , DT_COMPETENCIA          , NR_ITEM_ENDERECO_ENTREGA_NF, CD_CLIENTE, " & " VL_TOTAL, VL_FRETE, CD_VENDEDOR, DS_OBS, VL_IMPOSTO_RETIDO_SERVICOS, VL_IMPOSTO_RETIDO_PRODUTOS, VL_PIS, VL_COFINS, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, CD_FORMA_PAGAMENTO, VL_DESCONTO, PR_DESCONTO_FINANCEIRO, " &
                             "VL_PRODUTOS, VL_SERVICOS, Vl_ICMS_SUBST, VL_IPI, VL_COTACAO, CD_MOEDA, VL_FCP_ST,CD_FRETE, CD_ENTIDADE_INTERMEDIADOR, X_INTERMEDIADOR_MARKETPLACE, CD_ORIGEM_DADOS, DT_SAIDA                , HR_SAIDA                , CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, " &
                             "CD_VENDEDOR_INDICADOR, CD_VEICULO, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, DS_ESPECIE, DS_MARCA, CD_TABELA_PRECO, NR_IE_ST, NR_ORDEM_COMPRA, NR_IND_PRES, NR_DESTINO_OPERACAO, CD_OBRA, VL_ICMS_ST_DESONERADO, NR_ITEM_ENDERECO_RETIRADA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, " &
                             "VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, DT_PREVISAO_ENTREGA, VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS, VL_FUST, VL_FUNTTEL, " &
                             "VL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_CBS )" &
                             String.Format("SELECT                                 CD_EMPRESA, CD_FILIAL, CD_TABELA_CONTABIL, CD_SERIE, CD_SERIE_NF, CD_SINTEGRA, CD_CONVENIO, {0}, CD_CARTEIRA, CD_PEDIDO, CD_ORDEM_SERVICO, CONVERT(DATE, GETDATE()), CONVERT(DATE, GETDATE()), NR_ITEM_ENDERECO_ENTREGA_NF, CD_CLIENTE, " & " VL_TOTAL, VL_FRETE, CD_VENDEDOR, DS_OBS, VL_IMPOSTO_RETIDO_SERVICOS, VL_IMPOSTO_RETIDO_PRODUTOS, VL_PIS, VL_COFINS, CD_USUARIO, CD_USUARIOAT, GETDATE()  , GETDATE()     , CD_FORMA_PAGAMENTO, VL_DESCONTO, PR_DESCONTO_FINANCEIRO, " &
                                           "VL_PRODUTOS, VL_SERVICOS, Vl_ICMS_SUBST, VL_IPI, VL_COTACAO, CD_MOEDA, VL_FCP_ST,CD_FRETE, CD_ENTIDADE_INTERMEDIADOR, X_INTERMEDIADOR_MARKETPLACE, CD_ORIGEM_DADOS, CONVERT(DATE, GETDATE()), CONVERT(TIME, GETDATE()), CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, " &
                                           "CD_VENDEDOR_INDICADOR, CD_VEICULO, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, DS_ESPECIE, DS_MARCA, CD_TABELA_PRECO, NR_IE_ST, NR_ORDEM_COMPRA, NR_IND_PRES, NR_DESTINO_OPERACAO, CD_OBRA, VL_ICMS_ST_DESONERADO, NR_ITEM_ENDERECO_RETIRADA_NF, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, " &
                                           "VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, DT_PREVISAO_ENTREGA, VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS, VL_FUST, VL_FUNTTEL, " &
                                           "VL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_CBS " &
                                           "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                           "WHERE CD_LANCAMENTO = {1} ", 1, lbl_Cod.Text))

            ' The value read right after the header insert becomes CD_LANCAMENTO for every child
            ' row and procedure call that follows. For example, copying note 100 when this returns
            ' 250 places the items, services, commissions, messages and conversions under 250.
            Variaveis.Codigo_Pesquisado = _financeiroRepositorio.ObterUltimoCodigoLancamento

            Rst = New ADODB.Recordset
            Rst.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor gives a usable RecordCount for the > 0 checks below.
            Rst.CursorLocation = CursorLocationEnum.adUseClient

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With Rst
                If .State = 1 Then .Close()

                ' Only CD_ITEM is read from each source row here; the column values themselves are
                ' copied by the INSERT...SELECT inside the loop.
                Sqll = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sqll)
                Sqll = String.Empty
                If .RecordCount > 0 Then
                    Do Until .EOF
                        ' One INSERT...SELECT runs per source item, filtered by CD_LANCAMENTO and
                        ' CD_ITEM, so each copy keeps its CD_ITEM: items 1 and 3 of note 100
                        ' become items 1 and 3 of note 250. The new key and Codigo_Usuario (used
                        ' twice) are concatenated into the SELECT list, the two date columns take
                        ' GETDATE(), and every other column, stored tax values included, is copied
                        ' unchanged.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                         "(CD_LANCAMENTO,         CD_ITEM, CD_MATERIAL, CD_CME, CD_VENDEDOR,     CD_USUARIO,             CD_USUARIOAT,       " &
                                         "DS_MATERIAL, DS_UNIDADE, " &
                                         "DS_SITTRIBUTARIA, DS_NATUREZA, DS_CFOP, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " &
                                         "Al_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, AL_PIS, AL_COFINS, PR_REDUCAO, " &
                                         "PR_COMISSAO, PR_DESCONTO, " &
                                         "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, " &
                                         "VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, DT_CADASTRO, DT_ATUALIZACAO, VL_PRE_EMPREGO, CD_LOTE, VL_ROYLATIE, NR_CERTIFICADO, DS_UF_CERTIFICADO, DS_INFO_ADICIONAL_NFE, DS_MOTIVO_VL_UNITARIO, " &
                                         "CD_CONTA_CTB, CD_TIPO_EMBALAGEM, " &
                                         "VL_BASE_CREDITO_ICMS_ST_RETIDO, VL_CREDITO_ICMS_ST_RETIDO, VL_BC_ICMS_UF_DEST, PR_ICMS_FCP_UF_DEST, PR_ICMS_INTERNA_UF_DEST, " &
                                         "PR_ICMS_INTEREST_UFS_ENVOL, PR_ICMS_PARTILHA, VL_ICMS_RELATIVO_FCP_UF_DEST, VL_ICMS_UF_DEST, VL_ICMS_UF_REMET, X_SIMPLES_REMESSA_ENTREGA_FUTURA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, PR_REDUCAO_ST, CD_ALMOXARIFADO, VL_ICMS_ST_DESONERADO, " &
                                         "AL_FCP, AL_FCP_ST, NR_PERCENTUAL_RET_PIS, NR_PERCENTUAL_RET_COFINS, NR_ALTURA, " &
                                         "NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, " &
                                         "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, " &
                                         "AL_EFETIVA_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, AL_IBS_MUNICIPAL_REGULAR, VL_IBS_MUNICIPAL_REGULAR, AL_IBS_ESTADUAL_REGULAR, VL_IBS_ESTADUAL_REGULAR, AL_CBS_REGULAR, VL_CBS_REGULAR, VL_FUST, AL_FUST, VL_FUNTTEL, AL_FUNTTEL, " &
                                         "CD_CREDITO_PRESUMIDO_IBS_CBS, VL_BASE_CREDITO_PRESUMIDO_IBS_CBS, AL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_IBS, AL_CREDITO_PRESUMIDO_CBS, VL_CREDITO_PRESUMIDO_CBS, VL_IRRF_RETIDO )" &
                                         "SELECT                                   " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, CD_CME, CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                         "DS_MATERIAL, DS_UNIDADE, " &
                                         "DS_SITTRIBUTARIA, DS_NATUREZA, DS_CFOP, DS_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " &
                                         "Al_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, AL_PIS, AL_COFINS, PR_REDUCAO, " &
                                         "PR_COMISSAO, PR_DESCONTO, " &
                                         "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, " &
                                         "VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, GETDATE(),   GETDATE(),      VL_PRE_EMPREGO, CD_LOTE, VL_ROYLATIE, NR_CERTIFICADO, DS_UF_CERTIFICADO, DS_INFO_ADICIONAL_NFE, DS_MOTIVO_VL_UNITARIO, " &
                                         "CD_CONTA_CTB, CD_TIPO_EMBALAGEM, " &
                                         "VL_BASE_CREDITO_ICMS_ST_RETIDO, VL_CREDITO_ICMS_ST_RETIDO, VL_BC_ICMS_UF_DEST, PR_ICMS_FCP_UF_DEST, PR_ICMS_INTERNA_UF_DEST, " &
                                         "PR_ICMS_INTEREST_UFS_ENVOL, PR_ICMS_PARTILHA, VL_ICMS_RELATIVO_FCP_UF_DEST, VL_ICMS_UF_DEST, VL_ICMS_UF_REMET, X_SIMPLES_REMESSA_ENTREGA_FUTURA, VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, PR_REDUCAO_ST, CD_ALMOXARIFADO, VL_ICMS_ST_DESONERADO, " &
                                         "AL_FCP, AL_FCP_ST, NR_PERCENTUAL_RET_PIS, NR_PERCENTUAL_RET_COFINS, NR_ALTURA, " &
                                         "NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, " &
                                         "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, " &
                                         "AL_EFETIVA_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS, AL_IBS_MUNICIPAL_REGULAR, VL_IBS_MUNICIPAL_REGULAR, AL_IBS_ESTADUAL_REGULAR, VL_IBS_ESTADUAL_REGULAR, AL_CBS_REGULAR, VL_CBS_REGULAR, VL_FUST, AL_FUST, VL_FUNTTEL, AL_FUNTTEL, " &
                                         "CD_CREDITO_PRESUMIDO_IBS_CBS, VL_BASE_CREDITO_PRESUMIDO_IBS_CBS, AL_CREDITO_PRESUMIDO_IBS, VL_CREDITO_PRESUMIDO_IBS, AL_CREDITO_PRESUMIDO_CBS, VL_CREDITO_PRESUMIDO_CBS, VL_IRRF_RETIDO " &
                                         "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                         "WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Without this advance the loop would never reach EOF.
                        .MoveNext()
                    Loop
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
            Application.DoEvents()

            With Rst
                If .State = 1 Then .Close()

                ' The services list is read the same way; again only the key fields of each row
                ' are used.
                Sqll = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sqll)
                Sqll = String.Empty
                If .RecordCount > 0 Then
                    Do Until .EOF
                        ' Follows the same pattern as the items: the new key and Codigo_Usuario go
                        ' into the SELECT list, CD_ITEM is preserved, and the two date columns
                        ' take GETDATE().
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                         "(CD_LANCAMENTO,         CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR,     CD_USUARIO,             CD_USUARIOAT,       " &
                                         "DS_CME, DS_SERVICO, DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, VL_INSS, VL_ISS_RETIDO, VL_IRRF, " &
                                         "DT_CADASTRO, DT_ATUALIZACAO, DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_OUTRAS_RETENCOES, " &
                                         "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS)" &
                                         "SELECT                                      " & Codigo_Pesquisado & ", CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                         "DS_CME, DS_SERVICO, DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, VL_INSS, VL_ISS_RETIDO, VL_IRRF, " &
                                         "GETDATE()  , GETDATE()     , DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_OUTRAS_RETENCOES, " &
                                         "AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL,AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL,AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS " &
                                         "FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                         "WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Recomputes taxes for the service row just copied, passing the new key
                        ' along with the item, CME and service read from the source row. For
                        ' example, source item 2 with CD_CME 7 and CD_SERVICO 12 becomes EXEC
                        ' SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS 250,2,7,12. The call
                        ' follows the insert because it addresses the new row by those keys.
                        ConexaoBd.CnBanco.Execute("    EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " &
                                         Codigo_Pesquisado & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_CME").Value & "," & .Fields("CD_SERVICO").Value)

                        ' When X_Reprocessar_IRRF_NF is set, Reprocessar_IRRF_Retido runs on the
                        ' whole new note once per service row. With three services it runs three
                        ' times, each time with one more service present.
                        If X_Reprocessar_IRRF_NF Then
                            Reprocessar_IRRF_Retido(Codigo_Pesquisado)
                        End If

                        .MoveNext()
                    Loop

                    ' Totals and the retained-tax apportionment run once, after every service is
                    ' copied, and only when the source had at least one service. A note with only
                    ' products skips both here and gets its totals from the call further down.
                    ConexaoBd.CnBanco.Execute("    EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)

                    ConexaoBd.CnBanco.Execute("    EXEC SP_RATEIO_IMPOSTO_RETIDO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)

                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Comissões Agrupada."
            Application.DoEvents()

            ' All commission rows are copied in one set-based statement; a source with no
            ' commissions simply inserts nothing.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " &
                             "(CD_LANCAMENTO,         CD_ITEM_VENDA, CD_ITEM, CD_VENDEDOR,     CD_USUARIO,             CD_USUARIOAT,       " &
                             "DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO)" &
                             "SELECT                                             " & Codigo_Pesquisado & ", CD_ITEM_VENDA, CD_ITEM, CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                             "GETDATE(),   GETDATE(),      PR_COMISSAO " &
                             "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " &
                             "WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

            ' Messages are offered only when the source has at least one. DefaultButton2 makes No
            ' the default answer, and the copy keeps CD_MENSAGEM and DS_MENSAGEM as they are.
            If Busca_Count("TBL_NOTAS_FATURAMENTO_MENSAGENS", "CD_LANCAMENTO = " & lbl_Cod.Text) > 0 Then
                If MsgBox("Copiar Mensagens Padronizadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Mensagens."
                    Application.DoEvents()

                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " &
                                              "(CD_LANCAMENTO,        CD_MENSAGEM, DS_MENSAGEM)" &
                                              "SELECT                                      " & Codigo_Pesquisado & ", CD_MENSAGEM, DS_MENSAGEM " &
                                              "FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " &
                                              "WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Moedas - Conversao"
            Application.DoEvents()

            Rst_Conversao = New ADODB.Recordset
            Rst_Conversao.ActiveConnection = ConexaoBd.CnBanco
            Rst_Conversao.CursorLocation = CursorLocationEnum.adUseClient

            If Rst_Conversao.State = 1 Then Rst_Conversao.Close()

            ' CD_CONVERSAO is read only to target each source row in turn.
            Sqll = "SELECT CD_CONVERSAO, CD_LANCAMENTO, CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO " &
                   "FROM DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO " &
                   "WHERE CD_LANCAMENTO = " & lbl_Cod.Text
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Conversao, Sqll)
            Sqll = String.Empty
            If Rst_Conversao.RecordCount > 0 Then
                Do Until Rst_Conversao.EOF
                    ' CD_CONVERSAO is left out of the insert column list, so the copy does not
                    ' reuse the source value. For example, conversions 40 and 41 of note 100
                    ' produce two new rows under note 250.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO " &
                                               "(CD_LANCAMENTO,       CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO)" &
                                               String.Format("SELECT                                           {0}, CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO " &
                                                             "FROM DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO " &
                                                             "WHERE (CD_LANCAMENTO = {1}) AND (CD_CONVERSAO = ({2}))", Codigo_Pesquisado, lbl_Cod.Text, Rst_Conversao.Fields("CD_CONVERSAO").Value))

                    Rst_Conversao.MoveNext()
                Loop
            End If
            ' The recordset is closed here on the normal path; the Finally block closes it only if
            ' it is still open.
            Rst_Conversao.Close()

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            ' Runs the totals for every copy, including copies without services, once all item,
            ' service and conversion rows exist. The call has no EXEC, which SQL Server accepts
            ' when the procedure call is the first statement in the batch.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & CStr(Codigo_Pesquisado))

            ' Rst is still open from the services listing; it is closed and released here before
            ' being recreated.
            Rst.Close()
            Rst = Nothing

            ' Copies the payments from the note whose code is in txt_Codigo.Text to the new key.
            ' OrigemPagamento 1 and TipoPagamento 4 are passed as numeric casts, and the final
            ' False is forwarded to CopiarPagamentos unchanged.
            Call New PagamentoLancamentoServico(CType(1, OrigemPagamento), CType(4, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento), CInt(txt_Codigo.Text)).CopiarPagamentos(CType(1, OrigemPagamento), CInt(Codigo_Pesquisado), False)
            Rst = Nothing

            ' The source items are read again here only to test whether any exist.
            Rst = New ADODB.Recordset
            Rst.ActiveConnection = ConexaoBd.CnBanco
            Rst.CursorLocation = CursorLocationEnum.adUseClient

            With Rst
                If .State = 1 Then .Close()

                Sqll = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sqll)
                Sqll = String.Empty
                ' Only when the source has product items does the method run RecalcularImpostos on
                ' the copy and then Verifica_Regra_Impostos with this form, the new key and 1. A
                ' note with only services skips both calls.
                If .RecordCount > 0 Then

                    _notaFiscalVendaServico.RecalcularImpostos(CInt(Codigo_Pesquisado))

                    Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 1)
                End If
            End With

            ' Runs for every copy, whatever items or services it has, using
            ' TipoLancamentoImpostoServico 0 on the new key.
            Call New LancamentoImpostoServico(CType(0, TipoLancamentoImpostoServico)).GerarBaseCalculoImpostosServicos(CInt(Codigo_Pesquisado))

            ' The success message appears before Localizar, so an error raised in Localizar goes
            ' to Trata_Erros after the user has already seen success.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            ' Codigo_Pesquisado still holds the new key at this point.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As PeriodoContabilFechadoExcecao
            ' The message is shown as information. This method deletes nothing, so any rows
            ' already inserted stay in the database.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            ' Every other error goes to Trata_Erros with the method name. The status bar keeps the
            ' text of the last stage reached, and the rows written so far remain.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' State 1 is adStateOpen. The null checks matter because a failure before a recordset
            ' is created leaves that variable as Nothing; closing here covers exits through either
            ' Catch.
            If Rst IsNot Nothing AndAlso Rst.State = 1 Then Rst.Close()
            If Rst_Conversao IsNot Nothing AndAlso Rst_Conversao.State = 1 Then Rst_Conversao.Close()
        End Try

    End Sub

#End Region

#End Region

End Class
