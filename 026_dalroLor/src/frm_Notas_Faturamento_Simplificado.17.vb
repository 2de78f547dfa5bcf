' Duplicates the invoice loaded in the form as a new open invoice, copying its header, product
' items, service items, grouped commissions, optional standard messages, currency conversions and
' payments. The header must be inserted first: its new key, stored in Codigo_Pesquisado, becomes
' CD_LANCAMENTO for every child row. The source key always comes from lbl_Cod.Text, and
' Codigo_Usuario fills the user columns. After the rows are copied, taxes, totals and retained-tax
' apportionment are recalculated through stored procedures and the tax services. The new record is
' then loaded through Localizar. Errors are reported to the user, and the recordsets are closed in
' Finally.
Imports ADODB
Imports AutoMapper
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.ViewModels
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Utilitarios
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each step in a fixed order. The guards and the confirmation come before any write.
    ''' Nothing is inserted until the user answers Yes.
    ''' </summary>
    Private Sub Copiar_Registro()
        ' Holds the source item rows. It is reused for the product pass and the service pass, then
        ' recreated for a second product pass. It is declared outside Try so that Finally can
        ' close it.
        Dim RsPrd As Recordset = Nothing
        ' Reads the source currency conversion rows. It starts as Nothing so that Finally can tell
        ' whether it was ever created.
        Dim RsConv As Recordset = Nothing
        Try


            ' lbl_Cod.Text is concatenated straight into every WHERE clause below. A blank label
            ' fails IsNumeric, so the method stops here instead of building SQL such as
            ' "CD_LANCAMENTO = ".
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A permission flag is checked before anything else. Users without it get a warning
            ' and nothing is written.
            If X_Permitir_Copiar_NF_Venda = False Then
                MsgBox("Usuário sem permissão para efetuar cópia de NF de venda!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' When Get_Entidade_Inativa returns False for the customer in txt_Cliente, the copy
            ' stops silently. Any message comes from that function.
            If Not Get_Entidade_Inativa(txt_Cliente.Text, Me.Name) Then Exit Sub

            ' This is the last exit point before writes begin. Answering No leaves the database
            ' untouched.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' The flag is cleared before the copy starts and is not set back anywhere in this
            ' method.
            X_Faturar_Automaticamente = False

            ' The emission date of the copy is derived from the source record through
            ' LancamentoServico. The same value is written to both DT_EMISSAO and DT_SAIDA of the
            ' new header.
            Dim dataemissao As Date = New LancamentoServico(Of NotaFiscal)(RepositorioBaseEmpresarial.ObterInstancia, lbl_Cod.Text).RetornarDataEmissaoConformePeriodoContabil

            ' The header insert that follows is an INSERT...SELECT on the source row. It copies
            ' most columns unchanged but overrides some. CD_STATUS and CD_ORIGEM_DADOS are forced
            ' to 1. CD_USUARIO and CD_USUARIOAT receive the current user. Both dates are formatted
            ' with "s" (sortable yyyy-MM-ddTHH:mm:ss) and then CAST AS DATE, which drops the time.
            ' DT_CADASTRO and DT_ATUALIZACAO take GETDATE(). Columns left out of the list get
            ' whatever the table supplies.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' DoEvents lets the status bar repaint before the blocking Execute. The same pattern
            ' precedes each later step.
            Application.DoEvents()

            'Copia Cabeçalho
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (" &
                            "CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_SERIE, CD_TRANSPORTADOR, CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, PR_DESCONTO_FINANCEIRO, CD_FRETE,CD_MOEDA,VL_COTACAO, " &
                            "CD_STATUS, " &
                            "CD_VENDEDOR, CD_USUARIO, " &
                            "CD_USUARIOAT, " &
                            "DS_LOCAL_EMBARQUE_EXPORTACAO, DS_UF_EMBARQUE_EXPORTACAO, DT_EMISSAO, " &
                            "DT_SAIDA, " &
                            "DS_ESPECIE, DS_MARCA, DS_OBS, " &
                            "DT_CADASTRO, DT_ATUALIZACAO, NR_PLACA, NR_QUANTIDADE, " &
                            "NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_ITENS, VL_FRETE, " &
                            "VL_SEGURO, VL_OUTRAS, VL_DESCONTO, CD_VEICULO, " &
                            "NR_FINALIDADE_NFE, NR_TIPO_NFE, " &
                            "CD_SINTEGRA, CD_SERIE_NF, VL_FRETE_FOB, " &
                            "CD_TRANSPORTADOR_REDESPACHO, NR_IE_ST, " &
                            "CD_ORIGEM_DADOS, VL_ICMS_TOTAL_FCP_UF_DEST, VL_ICMS_TOTAL_UF_DEST, " &
                            "VL_ICMS_TOTAL_UF_REMET, NR_IND_PRES, NR_DESTINO_OPERACAO, " &
                            "CD_TABELA_CONTABIL, DT_COMPETENCIA, " &
                            "VL_FCP_ST, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, " &
                            "DT_PREVISAO_ENTREGA, " &
                            "VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS)" &
                            "SELECT " &
                            "                                 CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_SERIE, CD_TRANSPORTADOR, CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, PR_DESCONTO_FINANCEIRO, CD_FRETE,CD_MOEDA,VL_COTACAO, " &
                            "" & 1 & ", " & '2-Cancelada, 1-Em Aberto
                            "CD_VENDEDOR, " & Codigo_Usuario & ", " &
                            "" & Codigo_Usuario & ", " &
                            "DS_LOCAL_EMBARQUE_EXPORTACAO, DS_UF_EMBARQUE_EXPORTACAO, " &
                            "CAST(" & "'" & dataemissao.ToString("s") & "'" & " AS DATE), " &
                            "CAST(" & "'" & dataemissao.ToString("s") & "'" & " AS DATE), " &
                            "DS_ESPECIE, DS_MARCA, DS_OBS, GETDATE(),   GETDATE(), " &
                            "NR_PLACA, NR_QUANTIDADE, " &
                            "NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_ITENS, VL_FRETE, VL_SEGURO, " &
                            "VL_OUTRAS, VL_DESCONTO, CD_VEICULO, " &
                            "NR_FINALIDADE_NFE, NR_TIPO_NFE, " &
                            "CD_SINTEGRA, CD_SERIE_NF, VL_FRETE_FOB, " &
                            "CD_TRANSPORTADOR_REDESPACHO, " &
                            "NR_IE_ST, " &
                            "" & 1 & ", VL_ICMS_TOTAL_FCP_UF_DEST, " &
                            "VL_ICMS_TOTAL_UF_DEST, VL_ICMS_TOTAL_UF_REMET, NR_IND_PRES,NR_DESTINO_OPERACAO," &
                            "CD_TABELA_CONTABIL, DT_COMPETENCIA, " &
                            "VL_FCP_ST, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, " &
                            "DT_PREVISAO_ENTREGA, " &
                            "VL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_CBS " &
                            "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                            "WHERE " &
                            "CD_LANCAMENTO = " & lbl_Cod.Text)

            'Carrega Cod. Copiado
            Codigo_Pesquisado = Busca_Identity("TBL_NOTAS_FATURAMENTO")


            ' Called after Codigo_Pesquisado is set, so it targets the new header rather than the
            ' source one.
            GravarMD5("CD_LANCAMENTO = " & Codigo_Pesquisado, "TBL_NOTAS_FATURAMENTO", "")


            'Copia Itens(Produtos)
            Dim SQL As String
            ' A client-side cursor is used so that RecordCount returns a real count. The If
            ' .RecordCount > 0 checks below depend on it.
            RsPrd = New Recordset
            With RsPrd
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            Application.DoEvents()

            With RsPrd
                ' State 1 is ADO's adStateOpen. Closing first lets the same Recordset object be
                ' reopened for the next query.
                If .State = 1 Then .Close()

                ' The source items are read only to learn their CD_ITEM values. Each row is then
                ' copied on the server by its own INSERT...SELECT.
                SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                ' Abrir_RecordSet receives the current method name and the form name, along with
                ' the recordset to open.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsPrd, SQL)

                ' Clearing SQL right after opening keeps the finished query from being reused by a
                ' later step.
                SQL = String.Empty

                ' With no product items, the loop, the items MD5 and the first
                ' Verifica_Regra_Impostos call are all skipped.
                If .RecordCount > 0 Then

                    Do While Not .EOF

                        ' Copies one item row, selected by source CD_LANCAMENTO and CD_ITEM.
                        ' CD_ITEM is kept and only the header key changes. For example, item 3 of
                        ' invoice 500 becomes item 3 of the new invoice 501. The user columns get
                        ' Codigo_Usuario, and both timestamps get GETDATE().
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (" &
                                        "CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_CME, DS_CME, " &
                                        "CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, " &
                                        "DS_MATERIAL, DS_UNIDADE, " &
                                        "DS_SITTRIBUTARIA, DS_NATUREZA, " &
                                        "DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, " &
                                        "VL_TOTAL, AL_ICMS, AL_ICMS_SUBST, " &
                                        "AL_MARGEM_SUBST, AL_IPI, AL_PIS, AL_COFINS, " &
                                        "PR_REDUCAO, PR_COMISSAO, PR_DESCONTO, " &
                                        "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, " &
                                        "VL_ICMS, VL_ICMS_SUBST, " &
                                        "VL_BASE_IPI, VL_IPI, VL_PIS, VL_COFINS, " &
                                        "VL_COMISSAO, VL_DESCONTO_ITEM, " &
                                        "VL_FRETE, VL_SEGURO, VL_OUTRAS, " &
                                        "VL_DESCONTO_RATEADO, DT_CADASTRO, DT_ATUALIZACAO, " &
                                        "VL_PRE_EMPREGO, CD_LOTE, VL_ROYLATIE, NR_CERTIFICADO, " &
                                        "DS_UF_CERTIFICADO, DS_INFO_ADICIONAL_NFE, " &
                                        "DS_MOTIVO_VL_UNITARIO, CD_CONTA_CTB, CD_TIPO_EMBALAGEM, " &
                                        "VL_BASE_CREDITO_ICMS_ST_RETIDO, VL_CREDITO_ICMS_ST_RETIDO, " &
                                        "VL_BC_ICMS_UF_DEST, PR_ICMS_FCP_UF_DEST, " &
                                        "PR_ICMS_INTERNA_UF_DEST, PR_ICMS_INTEREST_UFS_ENVOL, " &
                                        "PR_ICMS_PARTILHA, VL_ICMS_RELATIVO_FCP_UF_DEST, " &
                                        "VL_ICMS_UF_DEST, VL_ICMS_UF_REMET, " &
                                        "X_SIMPLES_REMESSA_ENTREGA_FUTURA, " &
                                        "VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, " &
                                        "PR_REDUCAO_ST, AL_FCP, AL_FCP_ST, " &
                                        "NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, " &
                                        "NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM," &
                                        "NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE," &
                                        "AL_CBS,AL_IBS_ESTADUAL,AL_IBS_MUNICIPAL,AL_IMPOSTO_SELETIVO," &
                                        "AL_REDUCAO_IBS_ESTADUAL,AL_REDUCAO_IBS_MUNICIPAL,AL_REDUCAO_CBS," &
                                        "VL_BASE_CBS,VL_BASE_IBS_ESTADUAL,VL_BASE_IBS_MUNICIPAL,VL_BASE_IMPOSTO_SELETIVO," &
                                        "VL_CBS,VL_IBS_ESTADUAL,VL_IBS_MUNICIPAL,VL_IMPOSTO_SELETIVO," &
                                        "CD_CST_IBS_CBS,CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS," &
                                        "AL_EFETIVA_CBS,AL_EFETIVA_IBS_ESTADUAL,AL_EFETIVA_IBS_MUNICIPAL," &
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL," &
                                        "AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL," &
                                        "AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS)" &
                                        "SELECT " &
                                        "                                   " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, CD_CME, DS_CME, " &
                                        "CD_VENDEDOR, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                        "DS_MATERIAL, DS_UNIDADE, " &
                                        "DS_SITTRIBUTARIA, DS_NATUREZA, " &
                                        "DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, " &
                                        "VL_TOTAL, AL_ICMS, AL_ICMS_SUBST, " &
                                        "AL_MARGEM_SUBST, AL_IPI, AL_PIS, AL_COFINS, " &
                                        "PR_REDUCAO, PR_COMISSAO, PR_DESCONTO, " &
                                        "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, " &
                                        "VL_ICMS, VL_ICMS_SUBST, " &
                                        "VL_BASE_IPI, VL_IPI, VL_PIS, VL_COFINS, " &
                                        "VL_COMISSAO, VL_DESCONTO_ITEM, " &
                                        "VL_FRETE, VL_SEGURO, VL_OUTRAS, " &
                                        "VL_DESCONTO_RATEADO, GETDATE(), GETDATE(), " &
                                        "VL_PRE_EMPREGO, CD_LOTE, VL_ROYLATIE, NR_CERTIFICADO, " &
                                        "DS_UF_CERTIFICADO, DS_INFO_ADICIONAL_NFE, " &
                                        "DS_MOTIVO_VL_UNITARIO, CD_CONTA_CTB, CD_TIPO_EMBALAGEM, " &
                                        "VL_BASE_CREDITO_ICMS_ST_RETIDO, VL_CREDITO_ICMS_ST_RETIDO, " &
                                        "VL_BC_ICMS_UF_DEST, PR_ICMS_FCP_UF_DEST, " &
                                        "PR_ICMS_INTERNA_UF_DEST, PR_ICMS_INTEREST_UFS_ENVOL, " &
                                        "PR_ICMS_PARTILHA, VL_ICMS_RELATIVO_FCP_UF_DEST, " &
                                        "VL_ICMS_UF_DEST, VL_ICMS_UF_REMET, " &
                                        "X_SIMPLES_REMESSA_ENTREGA_FUTURA, " &
                                        "VL_UNITARIO_ST, VL_FCP_ST, VL_FCP_ICMS, " &
                                        "PR_REDUCAO_ST, AL_FCP, AL_FCP_ST, " &
                                        "NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, " &
                                        "NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM," &
                                        "NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE," &
                                        "AL_CBS,AL_IBS_ESTADUAL,AL_IBS_MUNICIPAL,AL_IMPOSTO_SELETIVO," &
                                        "AL_REDUCAO_IBS_ESTADUAL,AL_REDUCAO_IBS_MUNICIPAL,AL_REDUCAO_CBS," &
                                        "VL_BASE_CBS,VL_BASE_IBS_ESTADUAL,VL_BASE_IBS_MUNICIPAL,VL_BASE_IMPOSTO_SELETIVO," &
                                        "VL_CBS,VL_IBS_ESTADUAL,VL_IBS_MUNICIPAL,VL_IMPOSTO_SELETIVO," &
                                        "CD_CST_IBS_CBS,CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS," &
                                        "AL_EFETIVA_CBS,AL_EFETIVA_IBS_ESTADUAL,AL_EFETIVA_IBS_MUNICIPAL," &
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL," &
                                        "AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL," &
                                        "AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS " &
                                        "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                        "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Advancing the cursor is what ends the Do While Not .EOF loop. Without
                        ' it, the same item would be inserted endlessly.
                        .MoveNext()

                    Loop

                    ' Runs once after all items are inserted, so it covers every item row of the
                    ' copy under the new key.
                    GravarMD5("CD_LANCAMENTO = " & Codigo_Pesquisado, "TBL_NOTAS_FATURAMENTO_ITENS", "")

                    'Processar Regra De Impostos
                    Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 1)
                End If
            End With

            'Copia Itens(Serviços)
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
            ' The service pass reuses RsPrd. The product recordset is closed just below.
            Application.DoEvents()

            With RsPrd
                ' RsPrd is still open from the product query, so this Close always runs here.
                If .State = 1 Then .Close()

                ' Source service rows supply CD_ITEM for selection, and CD_CME and CD_SERVICO for
                ' the tax procedure.
                SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsPrd, SQL)

                SQL = String.Empty

                ' With no services, none of the service procedures run, including the totals and
                ' retention procedures after the loop.
                If .RecordCount > 0 Then

                    Do While Not .EOF

                        ' Copies one service row under the new key, keeping CD_ITEM. It resets the
                        ' user columns and timestamps the same way the product copy does.
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (" &
                                        "CD_LANCAMENTO,         CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR, " &
                                        "    CD_USUARIO,             CD_USUARIOAT,                      " &
                                        "     DS_CME, DS_SERVICO,                                  " &
                                        "DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, " &
                                        "  VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS,   " &
                                        "    VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, VL_INSS,         " &
                                        "VL_ISS_RETIDO, VL_IRRF, DT_CADASTRO, DT_ATUALIZACAO,      " &
                                        "DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL," &
                                        "VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_OUTRAS_RETENCOES," &
                                        "AL_CBS,AL_IBS_ESTADUAL,AL_IBS_MUNICIPAL,AL_IMPOSTO_SELETIVO," &
                                        "AL_REDUCAO_IBS_ESTADUAL,AL_REDUCAO_IBS_MUNICIPAL,AL_REDUCAO_CBS," &
                                        "VL_BASE_CBS,VL_BASE_IBS_ESTADUAL,VL_BASE_IBS_MUNICIPAL,VL_BASE_IMPOSTO_SELETIVO," &
                                        "VL_CBS,VL_IBS_ESTADUAL,VL_IBS_MUNICIPAL,VL_IMPOSTO_SELETIVO," &
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL," &
                                        "AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL," &
                                        "AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS)" &
                                        "SELECT " &
                                        "                                      " & Codigo_Pesquisado & ", CD_ITEM, CD_CME, CD_SERVICO, CD_VENDEDOR, " &
                                        "" & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                        " DS_CME, DS_SERVICO, " &
                                        "DS_UNIDADE, DS_NATUREZA, DS_CFOP, NR_QUANTIDADE, VL_UNITARIO, " &
                                        "VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_PIS, AL_COFINS, VL_ISS, " &
                                        "VL_PIS, VL_COFINS, VL_COMISSAO, PR_COMISSAO, VL_INSS, " &
                                        "VL_ISS_RETIDO, VL_IRRF, GETDATE(),             GETDATE(), " &
                                        "                      DS_INFO_ADICIONAL_NFE, AL_IRRF, AL_INSS, AL_CSLL, VL_CSLL, " &
                                        "VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_BASE_PIS, VL_BASE_COFINS, VL_BASE_IRRF, VL_BASE_CSLL, VL_BASE_INSS, PR_DESCONTO_ITEM, VL_DESCONTO_ITEM, VL_OUTRAS_RETENCOES," &
                                        "AL_CBS,AL_IBS_ESTADUAL,AL_IBS_MUNICIPAL,AL_IMPOSTO_SELETIVO," &
                                        "AL_REDUCAO_IBS_ESTADUAL,AL_REDUCAO_IBS_MUNICIPAL,AL_REDUCAO_CBS," &
                                        "VL_BASE_CBS,VL_BASE_IBS_ESTADUAL,VL_BASE_IBS_MUNICIPAL,VL_BASE_IMPOSTO_SELETIVO," &
                                        "VL_CBS,VL_IBS_ESTADUAL,VL_IBS_MUNICIPAL,VL_IMPOSTO_SELETIVO," &
                                        "AL_DIFERIMENTO_IBS_MUNICIPAL,VL_DIFERIMENTO_IBS_MUNICIPAL," &
                                        "AL_DIFERIMENTO_IBS_ESTADUAL,VL_DIFERIMENTO_IBS_ESTADUAL," &
                                        "AL_DIFERIMENTO_CBS,VL_DIFERIMENTO_CBS " &
                                        "FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                        "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Recalculates the taxes of the just-copied service row. It passes the new
                        ' key with the CD_ITEM, CD_CME and CD_SERVICO read from the source row, so
                        ' those values must match the inserted row.
                        CnBanco.Execute("    EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Codigo_Pesquisado & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_CME").Value & "," & .Fields("CD_SERVICO").Value)

                        ' Because this call sits inside the loop, it runs once per service row,
                        ' each time for the whole new invoice.
                        If X_Reprocessar_IRRF_NF Then Reprocessar_IRRF_Retido(Codigo_Pesquisado)

                        ' Advances to the next source service. Without it, the loop would repeat
                        ' the same row.
                        .MoveNext()

                    Loop
                    ' Invoice totals are computed once all services are copied and their taxes
                    ' calculated. The procedures depend on that order.
                    CnBanco.Execute("    EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
                    ' The retained-tax apportionment runs after the totals, over the complete set
                    ' of copied services.
                    CnBanco.Execute("    EXEC SP_RATEIO_IMPOSTO_RETIDO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)

                End If
            End With


            'Copia Comissões Agrupadas
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Comissões Agrupada."
            ' Commissions need no recordset. One INSERT...SELECT copies every commission row of
            ' the source, and a source with none inserts nothing.
            Application.DoEvents()

            ' CD_ITEM_VENDA and CD_ITEM are kept as they are. This lines the commissions up with
            ' the copied items, which also kept their CD_ITEM.
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" &
                            "CD_LANCAMENTO,         CD_ITEM_VENDA, CD_ITEM, CD_VENDEDOR, " &
                            "    CD_USUARIO,             CD_USUARIOAT,                      " &
                            "       DT_CADASTRO, DT_ATUALIZACAO, PR_COMISSAO)" &
                            "SELECT " &
                            "                                             " & Codigo_Pesquisado & ", CD_ITEM_VENDA, CD_ITEM, CD_VENDEDOR, " &
                            "" & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                            " GETDATE(),   GETDATE(),      PR_COMISSAO " &
                            "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES " &
                            "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

            'Copia Mensagens
            If Busca_Count("TBL_NOTAS_FATURAMENTO_MENSAGENS", "CD_LANCAMENTO = " & lbl_Cod.Text) > 0 Then

                ' The question is asked only when Busca_Count finds messages on the source
                ' invoice. Answering No skips only the messages.
                If MsgBox("Copiar Mensagens Padronizadas?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes Then

                    frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Mensagens."
                    Application.DoEvents()

                    ' CD_MENSAGEM and DS_MENSAGEM are copied unchanged under the new key.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS (" &
                                    "CD_LANCAMENTO,        CD_MENSAGEM, DS_MENSAGEM)" &
                                    "SELECT " &
                                    "                                      " & Codigo_Pesquisado & ", CD_MENSAGEM, DS_MENSAGEM " &
                                    "FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " &
                                    "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                End If

            End If

            'Copia Moeda Conversao
            frm_Principal.st_Status.Text = "Aguarde... Copiando Moedas - Conversao"
            ' The conversions use their own recordset because RsPrd still holds the service rows
            ' at this point.
            Application.DoEvents()

            RsConv = New Recordset
            RsConv.ActiveConnection = CnBanco
            ' A client-side cursor again, so the RecordCount check below is meaningful.
            RsConv.CursorLocation = CursorLocationEnum.adUseClient

            With RsConv
                If .State = 1 Then .Close()
            End With

            ' CD_CONVERSAO is read only to identify each source row. It is left out of the insert
            ' list, so the copy does not reuse the source's value.
            SQL = "" &
                "SELECT CD_CONVERSAO, CD_LANCAMENTO, CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO " &
                "FROM DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO " &
                "WHERE CD_LANCAMENTO = " & lbl_Cod.Text

            ' The opening works the same way as for the item recordsets.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsConv, SQL)

            SQL = String.Empty

            ' With no conversion rows, the loop is skipped and the recordset is simply closed.
            If RsConv.RecordCount > 0 Then

                Do While Not RsConv.EOF
                    ' In the format string, {0} is the new key, {1} is the source key and {2} is
                    ' the CD_CONVERSAO of the current source row. Each iteration therefore copies
                    ' exactly one conversion.
                    CnBanco.Execute("" &
                                    "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO " &
                                    "(CD_LANCAMENTO,       CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO)" &
                                    String.Format("SELECT                                           {0}, CD_MOEDA, VL_COTACAO, VL_RECEBIDO, VL_CONVERTIDO, CD_USUARIO FROM DBO.TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE (CD_LANCAMENTO = {1}) AND (CD_CONVERSAO = ({2}))", Codigo_Pesquisado, lbl_Cod.Text, RsConv.Fields("CD_CONVERSAO").Value))

                    ' Moves on to the next conversion. Without it, the loop would never reach EOF.
                    RsConv.MoveNext()
                Loop
            End If
            ' The Close happens here once the loop ends. Finally later finds State not equal to 1
            ' and does not close it again.
            RsConv.Close()

            ' Totals are recomputed here for every copy. This includes copies without services,
            ' where SP_TOTAL_NOTAS_FATURAMENTO did not run inside the service block.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()

            'Executar Procedure De Total Da NF
            CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)

            ' RsPrd is released before the payment copy, then rebuilt below for a second read of
            ' the source items.
            RsPrd.Close() : RsPrd = Nothing
            ' The payment service is built from txt_Codigo.Text, while the row copies above use
            ' lbl_Cod.Text as the source key.
            Dim pagamentoLancamentoServico As New PagamentoLancamentoServico(OrigemPagamento.NotaFiscal, TipoPagamento.Receber, txt_Codigo.Text)

            ' Payments are copied to the new invoice. The target key is converted to Integer with
            ' CType, and a non-integer value would raise an error caught below.
            pagamentoLancamentoServico.CopiarPagamentos(OrigemPagamento.NotaFiscal, CType(Codigo_Pesquisado, Integer), False)

            RsPrd = Nothing

            ' A fresh recordset is created because the previous one was set to Nothing.
            RsPrd = New Recordset
            With RsPrd
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With RsPrd
                ' The new object is not yet open, so this Close normally does not run.
                If .State = 1 Then .Close()

                ' Re-reads the source items only to check whether any exist.
                SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RsPrd, SQL)

                SQL = String.Empty

                ' When product items exist, the tax rules are applied to the new invoice a second
                ' time. This run comes after the totals and payments are in place.
                If .RecordCount > 0 Then

                    'Processar Regra De Impostos
                    Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 1)

                End If
            End With

            ' The service tax calculation bases for the new invoice are generated whether or not
            ' any services were copied.
            Dim servicoImpostos = New LancamentoImpostoServico(TipoLancamentoImpostoServico.NotaFiscal)
            servicoImpostos.GerarBaseCalculoImpostosServicos(Codigo_Pesquisado)

            ' The success message appears only after every step has finished without an exception.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Localizar runs while Codigo_Pesquisado holds the new invoice's key.
            Localizar()

            ' The status text returns to "Pronto." only on success. After an exception, it keeps
            ' the last step's message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Excecoes.PeriodoContabilFechadoExcecao
            ' A closed accounting period is shown as an informational message instead of going
            ' through Trata_Erros.
            MsgBox(ex.Message, MsgBoxStyle.Information + vbOKOnly, My.Application.Info.Title)
        Catch ex As Exception
            ' Other exceptions go to Trata_Erros with the message and the name of this method.
            Trata_Erros(String.Concat(ex.Message, vbNewLine, "Natureza do Evento: ", System.Reflection.MethodBase.GetCurrentMethod().Name), Name, Nothing)
        Finally
            ' Covers every exit path, including the early Exit Sub calls, where RsPrd is still
            ' Nothing.
            If RsPrd IsNot Nothing AndAlso RsPrd.State = 1 Then RsPrd.Close()
            ' Closes RsConv only if it was created and is still open, for example when an error
            ' occurs during the conversion loop.
            If RsConv IsNot Nothing AndAlso RsConv.State = 1 Then RsConv.Close()
        End Try

    End Sub

End Class
