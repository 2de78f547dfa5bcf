' Loads company-scoped configuration rows for purchasing, NF-e, NFS-e, invoicing, withheld-tax
' payables, finance, requisitions and fractioning, each into a new DataSet whose table argument
' matches the view or table it reads. Every loader follows the same sequence: it shows a wait
' message in the main form's status bar, pumps pending window messages so the bar repaints, builds
' a SELECT filtered by the Codigo_Empresa value in scope (and usually Codigo_Filial), and passes
' it to Set_Data_Pesquisa. On success the status reads "Pronto.". On an exception, the error text
' and the method name go to Trata_Erros and the DataSet is still returned instead of the exception
' being rethrown.
Imports nMivorio.Comp.Compartilhado.Mensagens
Imports nMivorio.Comp.Logistica.Entrada.Orcamentos.AutoMap
Imports Mivorio.Comp.Entradas.Objetos.Orcamentos.Modelos
Imports Mivorio.Comp.Logistica.Entrada.OrdemCompra.ModelGrade
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas.Produtos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels.Compras.Compras
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports System.Text
Imports System.Windows.Forms


Partial Public Module Funcoes

#Region "Funcoes Get"
    ''' <summary>
    ''' Fills Ds through the SEL_CONFIGURACOES_COMPRAS view with the purchasing flags and numeric
    ''' settings for the current company and branch, built with a StringBuilder because the column
    ''' list is long.
    ''' </summary>
    Public Function Get_Configuracoes_Compras() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            ' The wait text is set before the query and is only replaced by "Pronto." at the end
            ' of the Try block, so after an exception the wait message stays in the status bar.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Compras."
            ' DoEvents lets the form repaint the new status text before the blocking database
            ' call; without it the message may not show until the method has returned.
            Application.DoEvents()

            ' The column list is split across Append calls. Each fragment ends in a comma and
            ' space, or a space, so that joining them yields valid SQL. A column added at the end
            ' of a fragment needs the same trailing separator.
            Dim SQL As New StringBuilder
            SQL.Append("SELECT X_GERAR_ADIANTAMENTO_DEVOLUCAO_NF, X_VERIFICAR_QTDE_NF_ORDEM_COMPRA_IMPORTADA, X_IMPRIMIR_LANCAMENTO_ATUAL_FINALIZAR_LANCAMENTO, ")
            SQL.Append("X_OBRIGATORIO_INFORMAR_CENTRO_CUSTO_ITEM_ORDEM_COMPRA, X_EXIBIR_PRODUTO_USO_CONSUMO_SOLICITACAO_TRANSFERENCIA, X_GRAVAR_EMAIL_COTACAO_MULTIPLA, ")
            SQL.Append("X_IMPORTAR_CODIGO_BARRAS_XML_NFE, NR_ORDENACAO_ITEM_NF_COMPRA, X_EXIBIR_ORDEM_COMPRA_PENDENTE_TODAS_FILIAIS, X_VALIDAR_SALDO_IMPORTACAO_NF_ENTRADA_PARCIAL, ")
            SQL.Append("X_VALIDAR_SALDO_IMPORTACAO_ORDEM_COMPRA_PARCIAL, X_GRAVAR_ITENS_PESQUISA, X_VALIDA_ESTOQUE_SOLICITACAO, X_DESDOBRAR_CUSTO_ITEM_NF_ENTRADA, ")
            SQL.Append("X_DETALHAR_PARCELAS_AUTOMATICAMENTE, X_DETALHAR_CUSTOS_AUTOMATICAMENTE, X_DETALHAR_IMPOSTO_RETIDO_AUTOMATICAMENTE, X_EXCLUIR_CUSTOS_DESDOBRADOS_AO_CANCELAR_NF, ")
            SQL.Append("X_EXCLUIR_LANCAMENTO_CTB_AO_CANCELAR_NF, X_IMPORTA_ORDEM_COMPRA_SOMENTE_USUARIO_LANCOU, X_PERMITE_NF_COMPRA_SEM_ORDEM_COMPRA, X_ALTERA_ORDEM_COMPRA_AUTORIZADA, ")
            SQL.Append("X_ATUALIZA_STATUS_ORDEM_COMPRA_AUTORIZADA, X_EXIBIR_SOMENTE_ORDEM_COMPRA_AUTORIZADA_IMPORTACAO, X_NOME_PADRAO_TRANSPORTADOR, ")
            SQL.Append("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO, X_VALIDAR_GRADE_TRIBUTARIA_IMPORTACAO_ORDEM_COMPRA, ")
            SQL.Append("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO, X_GERAR_QUALIFICACAO_FORNECEDOR_AUTOMATICAMENTE_IMPORTACAO_OC, NR_NOTA_QUALIFICACAO_OC_ATRASADA, NR_NOTA_QUALIFICACAO_OC_DENTRO_PRAZO, ")
            SQL.Append("X_VALIDAR_QUANTIDADE_IMPORTAR_XML_ORDEM_COMPRA, X_GERAR_CONFERENCIA_NF_ENTRADA_IMPORTAR_XML, X_GERAR_CONFERENCIA_NF_ENTRADA_IMPORTAR_XML, X_DETALHAR_DESDOBRAMENTO_CUSTOS_ITENS_NOTA_COMPRA, ")
            SQL.Append("X_DETALHAR_ABRIR_CUSTOS_AUTOMATICAMENTE_ITENS_ORDEM_COMPRA, X_DETALHAR_CUSTOS_AUTOMATICAMENTE_ORDEM_COMPRA, X_DEDUZIR_ESTOQUE_ATUAL_SUGESTAO_COMPRA, X_CALCULAR_PARCELAS_DE_ACORDO_COM_DT_ENTREGA, ")
            SQL.Append("X_SUGERIR_VALOR_COMPRA_FORNECEDOR, X_OBRIGATORIO_FORNECEDOR_DESTINO_SPED_SINTEGRA, X_PESQUISA_PRODUTO_CODIGO_BARRAS_XML, X_OBRIGA_CONTA_CONTABIL, X_PERMITE_IMPORTAR_XML_DIFERENTE_FILIAL, X_IMPORTAR_XML_VINCULADO_FILIAL, ")
            SQL.Append("X_COPIAR_DESDOBRAMENTO_CUSTO_ORDEM_COMPRA, NR_CUSTO_SUGESTAO_COMPRA, DS_REGRA,X_GERAR_OBSERVACOES_AUTOMATICAS_COTACAO_COMPRA FROM DBO.SEL_CONFIGURACOES_COMPRAS ")
            ' String.Format inserts the codes as literal text. For example, branch 3 and company 1
            ' give "WHERE CD_FILIAL = 3 AND CD_EMPRESA = 1". The trailing space at the end of the
            ' previous fragment keeps the view name and WHERE apart.
            SQL.Append(String.Format("WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", Codigo_Filial, Codigo_Empresa))
            ' The table-name argument repeats the view name, the same convention every loader in
            ' this module uses for its source.
            Set_Data_Pesquisa(SQL.ToString, Ds, "SEL_CONFIGURACOES_COMPRAS", 0)
            SQL.Clear()
            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            ' Reflection supplies the current method's name, so the reported error tells which
            ' loader failed. The text passed is the exception message, a line break, then that
            ' name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            ' Ds is returned even after a failure, possibly empty or partly filled, so callers
            ' cannot tell success from failure by the return value alone and need to check for the
            ' expected table and rows.
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Reads the NF-e events reception flag for the current company and branch from
    ''' TBL_NFE_CONFIGURACOES, with the same status-bar and error handling as the purchasing loader.
    ''' </summary>
    Public Function Get_Configuracoes_NFE() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações NFE."
            Application.DoEvents()

            ' Company and branch are concatenated straight into the WHERE clause. If no row
            ' matches that pair, the query itself returns no rows.
            Set_Data_Pesquisa("SELECT X_RECEPCAO_NFE_EVENTOS FROM DBO.TBL_NFE_CONFIGURACOES WHERE CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial, Ds, "TBL_NFE_CONFIGURACOES", 0)

            Dim Regra_Clientes As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Loads the two NFS-e settings columns from TBL_NFSE_CONFIGURACOES for the current company and
    ''' branch, following the same status and error pattern as the other loaders.
    ''' </summary>
    Public Function Get_Configuracoes_NFSE() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações NFSE."
            Application.DoEvents()

            ' The filter lists CD_EMPRESA before CD_FILIAL. Order does not change the result, but
            ' both codes must be numeric text for the SQL to parse.
            Set_Data_Pesquisa("SELECT X_CANCELA_NFSE_SOMENTE_SITE, X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE FROM DBO.TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial, Ds, "TBL_NFSE_CONFIGURACOES", 0)

            Dim Regra_Clientes As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Loads the invoicing settings. When the current company and branch have no configuration row
    ''' of their own, it falls back to unfiltered configuration rows instead of returning nothing.
    ''' </summary>
    Public Function Get_Configuracoes_Faturamento() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Emissão NF."
            Application.DoEvents()

            ' On its own, this condition matches every configuration with a positive key, across
            ' all companies and branches. It also gives the WHERE clause a complete first
            ' condition for the optional filter to extend.
            Dim Regra As String = "CD_CONFIGURACAO > 0"

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Configuração."
            Application.DoEvents()

            ' Busca_Count is asked for the number of rows in TBL_NOTAS_FATURAMENTO_CONFIGURACOES
            ' for this company and branch, and only a result above zero narrows the filter. For
            ' example, company 1 and branch 2 with one row give "CD_CONFIGURACAO > 0 And
            ' CD_EMPRESA = 1 And CD_FILIAL = 2". With no rows the filter stays "CD_CONFIGURACAO >
            ' 0", which can return rows of other companies.
            If Busca_Count("TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial) > 0 Then
                Regra += " And CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial
            End If

            ' Regra is appended directly after WHERE. Any change to its initial value must keep it
            ' a full condition, and the appended part relies on the leading " And ".
            Set_Data_Pesquisa("SELECT X_GERA_REGRA_OBS_EMISSAO_ENTRADA, X_VALIDAR_CREDITO_PEDIDO_IMPORTADO, X_REPROCESSAR_IRRF_NF, X_OBSERVACAO_ITEM_CONTRATO_VINCULADO, X_OBRIGATORIO_VEICULO_MONTAGEM_CARGA, X_OBRIGATORIO_TRANSPORTADOR, X_OBRIGATORIO_VEICULO, X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF, X_EXIBIR_DADOS_ESTOQUE_ITEM_NF, X_GERAR_EQUIPAMENTOS_ORDEM_SERVICO_CONTRATO, X_GERAR_MENSAGEM_SIMPLES_NACIONAL_AUTOMATICO, X_DETALHAR_CUSTOS_AUTOMATICAMENTE, X_VALIDAR_DT_SERVIDOR_VALIDADE_CONTRATO, X_FILTRAR_DT_LOGIN_VL_VARIAVEL_CONTRATO, X_DEVOLUCAO_SERVICO, X_INFORMAR_DATA_CONFERENCIA_ENTREGA, X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO, X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE, CD_SERIE_PADRAO_NF, DS_SERIE_PADRAO_NF, CD_SERIE_PADRAO_CONTRATO, DS_SERIE_PADRAO_CONTRATO, DS_CME_PADRAO_CONTRATO, CD_CME_PADRAO_CONTRATO, DS_CME_PADRAO_CONTRATO, CD_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF, DS_TIPO_DOCUMENTO_IMPORTAR_OUTRAS_NF, DS_ESPECIE, DS_MARCA, X_CME_SERVICO_CONTRATO, X_VALIDA_ESTOQUE, X_SOLICITA_MENSAGEM_CANCELAMENTO_NF, X_EXPORTAR_OBS_CONTRATO, X_ALERTAR_VOLUME_NOTA_ESTA_ZERADO, X_DEDUZIR_PR_DESCONTO_FINANCEIRO, X_FILTRAR_DT_LOGIN_VL_FIXO_CONTRATO,X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF, X_VALIDAR_PENDENCIA_FINANCEIRA_MONTAGEM_CARGA, X_ALERTA_PRODUTO_INATIVO_OUTRAS_NOTAS, X_IMPORTAR_IPI_XML_NFE_CADASTRO_PRODUTO, X_VALIDAR_PENDENCIA_FINANCEIRA_PEDIDO_IMPORTADO, NR_DIAS_AVISO_ULTIMA_VENDA, X_IMPORTAR_FRETE_NF_DEVOLUCAO, INFORMAR_DADOS_NF_PRODUTOR_RURAL_OBS_OUTRAS_NF, X_GERAR_OBSERVACAO_REGRA_AUTOMATICO, X_EXPORTAR_OBS_VALOR_FIXO_CONTRATO_NF, X_EXPORTAR_OBS_VALOR_VARIAVEL_CONTRATO_NF, CD_SERIE_PADRAO_NFS, X_REVALIDAR_BLOQUEAR_VENDAS_PRAZO, X_FILTRAR_DATA_INICIAL_CONTRATO, X_REVALIDAR_FRETE_OUTROS_ORIGEM, X_GERA_PDF_DANFE_TABELA_AUXILIAR, X_BUSCAR_NOTAS_QTD_VINCULADO_CONTRATO, X_ATUALIZA_CONTRATO_DE_ACORDO_COM_INDICE, X_VALIDAR_PENDENCIA_FINANCEIRA_ORCAMENTO_IMPORTADO, X_VALIDAR_CREDITO_ORCAMENTO_IMPORTADO, NR_IND_PRES, X_PERMITIR_DESCONTO_CONDICAO_ESPECIAL_SUPERIOR_USUARIO, X_UTILIZA_DESTINO_OPERACAO, X_UTILIZA_GERENCIAMENTO_LOTES, X_SERVICO_SEM_FATURAMENTO_MES, X_VALIDAR_CREDITO_ORDEM_SERVICO_IMPORTADO, X_CALCULAR_QUANTIDADE_METRAGEM, CD_MOEDA, X_OBRIGATORIO_TIPO_ACESSO, X_OBRIGATORIO_FINALIDADE_SAIDA, X_OBRIGATORIO_TECNICO, X_OBRIGATORIO_PROTOCOLO_ISP, X_VALIDAR_QUANTIDADE_LOTE_VENDAS_ABERTAS FROM DBO.SEL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE " & Regra, Ds, "SEL_NOTAS_FATURAMENTO_CONFIGURACOES", 0)

            Dim Regra_Clientes As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Loads the withheld-tax payables configuration for one entity within the current company.
    ''' Unlike the other loaders, the branch is not part of the filter.
    ''' </summary>
    Public Function Get_Configuracoes_Imposto_Retido_Contas_APagar(ByVal Cod_Entidade As String) As DataSet
        Dim Ds As New DataSet
        ' Any Cod_Entidade that IsNumeric rejects, such as "" or "abc", returns an empty DataSet
        ' before the status bar is changed or any query runs. A value such as "15" passes and
        ' becomes "CD_ENTIDADE = 15" in the SQL.
        If Not IsNumeric(Cod_Entidade) Then
            Return Ds
        End If
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Financeiras."
            Application.DoEvents()

            ' The three columns come back as one row per configured withheld-tax type, if the view
            ' holds several, so callers may need to iterate rather than read only the first row.
            Set_Data_Pesquisa("SELECT CD_CONTA_CONTABIL_BAIXA, DS_CONTA_CONTABIL_BAIXA, NR_TIPO_IMPOSTO_RETIDO FROM DBO.SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE CD_ENTIDADE = " & Cod_Entidade & " And CD_EMPRESA = " & Codigo_Empresa, Ds, "SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", 0)

            Dim Regra_Clientes As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Loads the finance settings for the current company and branch into Ds through
    ''' SEL_FINANCEIRO_CONFIGURACOES.
    ''' </summary>
    Public Function Get_Configuracoes_Financeiras() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Financeiras."
            Application.DoEvents()

            ' ISNULL substitutes defaults when a value is null: '' for DS_GRUPO_FORMA_PAGAMENTO,
            ' '1' for DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR and '2' for
            ' DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP. Each is aliased back to its own name,
            ' so readers of the table see the usual column names. CD_FILIAL and CD_EMPRESA are
            ' returned as columns too.
            Set_Data_Pesquisa("Select ISNULL(DS_GRUPO_FORMA_PAGAMENTO, '') AS DS_GRUPO_FORMA_PAGAMENTO, NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO, DS_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO, DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO, DS_HISTORICO_CTB_PADRAO_CHQ_EMITIDO, DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO, CD_CONTA_CORRENTE_PADRAO_CHQ_EMITIDO, CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_EMITIDO, CD_HISTORICO_CTB_PADRAO_CHQ_EMITIDO, CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO, X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES, X_DEDUZIR_DESCONTO_CUSTO_CR, X_DEDUZIR_DESCONTO_CUSTO_CP, X_LANCAR_JUROS_DIFERENCA_TITULO_AGRUPADO_ORIGEM, X_EXIBIR_CHEQUES_RECEBIDOS_CONCILIACAO, CD_FILIAL, CD_EMPRESA, CD_CONTA_CTB_ADIANTAMENTO, CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR, X_PERMITIR_AGRUPAR_TITULOS_MESES_EMISSAO_DIFERENTES, ISNULL(DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR,'1') AS DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CR, ISNULL(DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP,'2') AS DS_CLASSIFICACAO_PESQUISA_CONTA_CTB_BAIXA_CP, X_VERIFICAR_PENDENCIAS_FINANCEIRA_GRUPO_ENTIDADE, DS_IMPRESSORA_PADRAO_CHEQUE, X_EXIBIR_DEVOLUCOES_RAZAO_DUPLICATAS_CR, X_PERMITIR_AGRUPAR_TITULOS_MESES_DIFERENTES, X_HISTORICO_OBRIGATORIO_CR, X_HISTORICO_OBRIGATORIO_CP, X_EXIBIR_CHEQUES_RELATORIOS, X_EXIBIR_ADIANTAMENTO_RELATORIOS, X_PESQUISAR_DADOS_HISTORICO_CLIENTES, X_PESQUISAR_DADOS_HISTORICO_FORNECEDOR, X_ALERTA_CR_PENDENTE_BAIXAR_CP, X_ALERTA_CP_PENDENTE_BAIXAR_CR, NR_METODO_ADIANTAMENTO_DEVOLUCAO_NF, X_CONTROLAR_VENDEDOR_AGRUPAMENTO_FATURA, X_TRANSFERENCIA_FINANCEIRA_AUTOMATICA_DEVOLUCAO_NF, PR_JUROS_PADRAO, PR_MULTA_PADRAO, X_REGRA_PAGAMENTO_RECEBIMENTO_MAIOR, X_CONTA_DEBITO_OBRIGATORIO, X_CONTA_CREDITO_OBRIGATORIO, X_DESDOBRAR_CUSTOS_PARCELAS, X_DETALHAR_CUSTOS_LANCAMENTO_DIARIO_AUTOMATICAMENTE, X_DETALHAR_CUSTOS_CONTAS_APAGAR_AUTOMATICAMENTE, X_DETALHAR_CUSTOS_CONTAS_ARECEBER_AUTOMATICAMENTE, X_CONTROLE_AUTORIZACAO_PAGAMENTO, X_BLOQUEAR_NOSSO_NUMERO_IMPRESSAO_BOLETOS, X_RECALCULAR_PARCELAS, X_EXIBIR_PRODUTOS_DUPLICATA, CD_CARTEIRA_BOLETO_AGRUPADO, CD_FORMA_PAGAMENTO_BOLETO_AGRUPADO, DS_CARTEIRA_BOLETO_AGRUPADO, DS_FORMA_PAGAMENTO_BOLETO_AGRUPADO, CD_CONVENIO_BOLETO_AGRUPADO, DS_CONVENIO_BOLETO_AGRUPADO, NR_RISCO_BAIXO, NR_RISCO_ALTO, NR_RISCO_MEDIO, CD_MOEDA_PADRAO, CD_CONTA_CORRENTE_PADRAO, CD_CONTA_CONTABIL_PADRAO, CD_HISTORICO_PADRAO, DS_MOEDA_PADRAO, DS_CONTA_CORRENTE_PADRAO, DS_CONTA_CONTABIL_PADRAO, DS_HISTORICO_PADRAO, CD_MOEDA_PADRAO_CP, CD_CONTA_CORRENTE_PADRAO_CP, CD_CONTA_CONTABIL_PADRAO_CP, CD_HISTORICO_PADRAO_CP, DS_MOEDA_PADRAO_CP, DS_CONTA_CORRENTE_PADRAO_CP, DS_CONTA_CONTABIL_PADRAO_CP, DS_HISTORICO_PADRAO_CP, CD_CONTA_CTB_CLIENTE_EXTERIOR, X_OBRIGATORIO_CONTA_CORRENTE_ENTRADA_BAIXA_CHEQUE_RECEBIDO, NR_PADRAO_EXIBIR_CHEQUE_RECEBIDO, X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO, X_EXIBE_SITUACAO_BAIXA_TITULO, X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO, X_NUMERO_NFSE_AGRUPAMENTO_FATURA, NR_METODO_GERAR_TRANSFERENCIA_BAIXA_CHEQUE, X_EXIBIR_CENTRO_CUSTO_CONTA_GERENCIAL_BAIXA_MULTIPLA, NR_DIAS_VALIDADE_ANALISE_CREDITO, X_CONTABLIZA_MULTA_SEPARADO_BAIXA, X_PADRAO_BAIXAR_ADIANTAMENTO_BAIXA_MULTIPLA, X_EXPORTAR_REFERENTE_MOVIMENTACAO_CHQ_RECEBIDO, X_COPIAR_DESDOBRO_COPIAR_REGISTRO, X_COPIAR_OBSERVACOES_TITULO_BAIXA_CHEQUE, X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER, X_PERMITE_BAIXA_TITULO_CHEQUE_VALOR_DIFERENTE, CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS, X_SOLICITA_IMPRESSAO_RECIBO, X_DESDOBRAR_CUSTO_AUTOMATICAMENTE_ORIGEM_LANCAMENTO_DIARIO, NR_METODO_RECALCULAR_PARCELAS,  X_DETALHAR_CUSTOS_TRANSFERENCIA_CONTAS_CORRENTES_AUTOMATICAMENTE, X_ABRIR_CUSTOS_AUTOMATICAMENTE_CP, X_ABRIR_CUSTOS_AUTOMATICAMENTE_CR, NR_DIAS_DATA_BASE_JUROS_MULTA,X_PERMITE_EXCLUSAO_CHEQUES_VINCULADOS_BAIXA,  CD_CARTEIRA_GERA_CONTAS_APAGAR, CD_FORMA_PAGAMENTO_GERA_CONTAS_APAGAR, CD_MODELO_BAIXA_CONTAS_APAGAR, CD_MODELO_BAIXA_CONTAS_ARECEBER, NR_ULTIMO_DOCUMENTO_CR as NR_ULTIMO_DOCUMENTO_CR,X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA,X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS FROM DBO.SEL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = " & Codigo_Filial & " And CD_EMPRESA = " & Codigo_Empresa, Ds, "SEL_FINANCEIRO_CONFIGURACOES", 0)

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            ' The error text here uses "Natureza do Evento: " with a colon, as do the
            ' withheld-tax, requisition and fractioning loaders, while the first four loaders omit
            ' it.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Loads the requisition defaults and flags for the current company and branch through
    ''' SEL_CONFIGURACOES_REQUISICAO.
    ''' </summary>
    Public Function Get_Configuracoes_Requisicao() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Requisições."
            Application.DoEvents()

            ' Both the code and the description columns of the default customer and seller are
            ' selected, so a single row carries both without a second lookup.
            Set_Data_Pesquisa("SELECT CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_PRAZO_ENTREGA, CD_CLIENTE_PADRAO, CD_VENDEDOR_PADRAO, DS_CLIENTE_PADRAO, DS_VENDEDOR_PADRAO, NR_CONFIGURACAO_VALOR_UNITARIO, X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS, X_GRAVAR_ITENS_PESQUISA, X_EMITIR_SOM_ALERTA_REQUISICAO_PENDENTE, X_VALIDA_ESTOQUE, X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA, X_METODO_CUSTO_OPERACOES_SAIDA , X_GERAR_LANCAMENTO_CONTABIL, X_OBRIGA_CONTA_CONTABIL, X_ABRIR_CUSTO_AUTOMATICAMENTE FROM DBO.SEL_CONFIGURACOES_REQUISICAO WHERE CD_FILIAL = " & Codigo_Filial & " And CD_EMPRESA = " & Codigo_Empresa, Ds, "SEL_CONFIGURACOES_REQUISICAO", 0)

            Dim Regra_Clientes As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function

    ''' <summary>
    ''' Loads the fractioning settings for the current company and branch directly from
    ''' TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO rather than from a SEL_ view.
    ''' </summary>
    Public Function Get_Configuracoes_Fracionamento() As DataSet
        Dim Ds As New DataSet
        Dim Rst As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Fracionamento."
            Application.DoEvents()

            ' Only four flag columns are read. A company and branch pair without a row yields a
            ' table with no rows, so callers need their own default when it is empty.
            Set_Data_Pesquisa("SELECT X_VALIDA_ESTOQUE, X_ALTERA_CUSTO_UNITARIO, X_ALTERA_CUSTO_TOTAL, X_SUGERIR_CUSTO_SAIDA FROM DBO.TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO WHERE CD_FILIAL = " & Codigo_Filial & " And CD_EMPRESA = " & Codigo_Empresa, Ds, "TBL_CONFIGURACOES_FRACIONAMENTO_PRODUCAO", 0)

            Dim Regra_Clientes As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
            Return Ds
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return Ds
        End Try
    End Function
#End Region

End Module
