' Loads configuration rows for production orders, sales orders, quotes, pre-sale, service orders,
' branch extras, forms, service types, materials and entities, and checks barcode strings. Nine
' loaders share one pattern. Each shows a wait text on frm_Principal's status bar and pumps
' messages. It then passes Procedures.Set_Data_Pesquisa a SELECT filtered by Codigo_Filial and
' Codigo_Empresa or by a parameter, a new DataSet and a table name. Finally it sets "Pronto." and
' returns that DataSet. Errors go to Trata_Erros and the same DataSet is still returned. The
' supplier-material lookup maps through _repositorioBase, and the service-material lookup reads an
' ADO recordset itself.
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Importacoes.NFe
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Repositorios

Partial Public Module Funcoes

    ''' <summary>
    ''' Reads the production-order settings for the current Codigo_Filial and Codigo_Empresa, which
    ''' are read at call time and concatenated straight into the WHERE clause, so they must already
    ''' hold the active branch and company. The result table is passed as
    ''' TBL_CONFIGURACOES_ORDEM_PRODUCAO. Callers should check that the DataSet has a table and a
    ''' row before reading flags such as X_VALIDA_ESTOQUE, because a failed query still returns the
    ''' DataSet.
    ''' </summary>
    Public Function Get_Configuracoes_Ordem_Producao() As DataSet

        ' Created before the Try so the Catch can hand back the same instance instead of Nothing.
        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Ordem de Produção."
            ' DoEvents lets the status label repaint before the query blocks the UI thread; it
            ' also processes any other pending input, so user actions can run in the middle of
            ' this call.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Ordem de Produção
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "X_VALIDA_ESTOQUE_SOMENTE_PEDIDOS, " & _
                                         "X_PADRAO_ATUALIZA_FICHA_TECNICA, " & _
                                         " X_GERAR_OP_DIFERENCA_QTDE_SOLICITADO, " & _
                                         "NR_METODO_CALCULO_CUSTO_TOTAL_APONTADO_CONSUMO, " & _
                                         "X_PERMITIR_GRAVAR_PRODUTO_CONSUMO_IGUAL, " & _
                                         "X_VALIDA_ESTOQUE, " & _
                                         "X_VALIDAR_PRODUTO_CONSUMO " & _
                                         "FROM DBO.TBL_CONFIGURACOES_ORDEM_PRODUCAO WHERE " & _
                                         "CD_FILIAL = " & Codigo_Filial & " And " & _
                                         "CD_EMPRESA = " & Codigo_Empresa _
                                         , Ds_Dados, _
                                         "TBL_CONFIGURACOES_ORDEM_PRODUCAO")

            Dim Cmd_SQL As String = String.Empty

            ' Reached only when the query call returns normally; on an exception the Catch leaves
            ' the wait text in place.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Ordem_Producao = Ds_Dados
                     
        Catch ex As Exception
            ' GetCurrentMethod.Name adds this function's name to the message, so Trata_Erros shows
            ' which loader failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_Ordem_Producao = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Loads the sales-order settings for the current branch and company from the
    ''' SEL_CONFIGURACOES_PEDIDOS view. The table name passed is TBL_CONFIGURACOES_PEDIDOS, not the
    ''' view name. The columns include on/off flags (X_ prefix), default codes with their
    ''' descriptions such as CD_ALMOXARIFADO_PADRAO and DS_ALMOXARIFADO_PADRAO, and counts such as
    ''' NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS.
    ''' </summary>
    Public Function Get_Configuracoes_Pedidos() As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações dos Pedidos."
            ' The wait text is shown first, and the message pump lets it appear before the long
            ' column list is queried.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Pedidos
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "X_EXIBIR_OUTRAS_NF_FATURAMENTO_AGRUPADO, " & _
                                         "X_ATUALIZA_REGRA_OBS_GERAR_NF, " & _
                                         "X_FATURAMENTO_RAPIDO, " & _
                                         "CD_ALMOXARIFADO_PADRAO, " & _
                                         "DS_ALMOXARIFADO_PADRAO, " & _
                                         "X_ATUALIZA_TRANSPORTADOR_MONTAGEM_CARGA, " & _
                                         "X_ZERAR_DESCONTO_ALTERAR_FORMA_PAGAMENTO, " & _
                                         "X_PERMITIR_FATURAR_PEDIDO_OP_PENDENTE, " & _
                                         "X_EXPORTAR_OBS_ITEM, " & _
                                         "X_VALIDAR_VENDAS_APRAZO, " & _
                                         "X_ADICIONAR_EMAIL_ENTIDADE_OBS_NF, " & _
                                         "X_ATUALIZA_VEICULO_MONTAGEM_CARGA, " & _
                                         "X_EXPORTAR_CODIGO_PEDIDO_OBS_NF, " & _
                                         "X_EXPORTAR_PARCELAS_NF, " & _
                                         "X_VALIDA_ESTOQUE_QUANTIDADE_PEDIDO_ANTERIOR, " & _
                                         "DS_TIPO_ITEM_ORDEM_PRODUTO, " & _
                                         "X_VALIDAR_SALDO_IMPORTACAO_PARCIAL, " & _
                                         "X_EXIBIR_PEDIDOS_STATUS_PERDIDO_IMPORTACAO, " & _
                                         "X_GERAR_PARCELAS_DT_ENTREGA, " & _
                                         "X_ATUALIZA_VALOR_VENDA_ALTERA_CARTEIRA, " & _
                                         "X_USA_CUSTO_MEDIO_IMPORTAR_OUTRAS_NF, " & _
                                         "X_PERMITIR_ITEM_VALOR_ZERO, " & _
                                         "X_PERMITIR_SERVICO_VALOR_ZERO, " & _
                                         "X_AGRUPAR_PRODUTOS_IMPORTACAO, " & _
                                         "X_EXPORTAR_OBS_ORDEM_PRODUCAO, " & _
                                         "X_ATUALIZA_VALOR_VENDA_ALTERA_FORMA_PAGAMENTO, " & _
                                         "X_EXIBIR_DADOS_ESTOQUE, " & _
                                         "X_FINALIZA_ORDEM_PRODUCAO_GERADA, " & _
                                         "X_EXIBIR_ITENS_PESQUISA, " & _
                                         "NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_PEDIDOS, " & _
                                         "X_GERAR_ITENS_ORDEM_ALFABETICA, " & _
                                         "X_VALIDA_ESTOQUE, " & _
                                         "X_USA_RESTRICAO, " & _
                                         "X_OBS_CARTEIRA_NF, " & _
                                         "X_OBS_FORMA_PAGAMENTO_NF, " & _
                                         "X_OBS_VENDEDOR_NF, " & _
                                         "X_CALCULA_DESCONTO, " & _
                                         "X_USA_COMANDO_PEDIDO_WEB, " & _
                                         "X_USA_MODELO_PEDIDO_WEB, " & _
                                         "CD_FRETE, " & _
                                         "X_GRAVAR_OBS_ITEM_ORDEM_PRODUCAO, " & _
                                         "X_GERAR_SALDO_INTEGRAL, " & _
                                         "X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO, " & _
                                         "CD_TIPO_PEDIDO_PADRAO, " & _
                                         "DS_TIPO_PEDIDO_PADRAO, " & _
                                         "X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO, " & _
                                         "X_OBRIGATORIO_INFORMAR_NUMERO_ORDEM_ENTREGA, " & _
                                         "X_GERAR_PARCELAS_IMPRESSAO, " & _
                                         "X_GERAR_OBSERVACAO_REGRA_AUTOMATICO, " & _
                                         "X_OBRIGATORIO_INFORMAR_DATA_ENTREGA_ITENS, " & _
                                         "X_SOLICITA_BLOQUEIO_PENDENCIA_FINANCEIRA, " & _
                                         "X_OBRIGATORIO_INFORMAR_TRANSPORTADOR, " & _
                                         "X_EXIBE_ESTOQUE_ALMOXARIFADO_PEDIDO_RAPIDO, " & _
                                         "NR_TELA_PEDIDO_PENDENTE_ABRIR, " & _
                                         "X_EXIBIR_ADIANTAMENTO_CLIENTE " & _
                                         "FROM DBO.SEL_CONFIGURACOES_PEDIDOS WHERE " & _
                                         "CD_FILIAL = " & Codigo_Filial & " And " & _
                                         "CD_EMPRESA = " & Codigo_Empresa _
                                         , Ds_Dados, _
                                         "TBL_CONFIGURACOES_PEDIDOS")

            Dim Cmd_SQL As String = String.Empty

            ' Only the success path sets this; any exception skips it.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Pedidos = Ds_Dados

        Catch ex As Exception
            ' The error is reported rather than rethrown, so the caller continues with whatever
            ' the DataSet holds.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_Pedidos = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Loads quote settings for the current branch and company from SEL_CONFIGURACOES_ORDAMENTOS,
    ''' and the same name is passed as the table name. Every column string ends with ", " except the
    ''' last, which ends with a space before FROM. Dropping either when adding a column would run
    ''' two names together and break the query.
    ''' </summary>
    Public Function Get_Configuracoes_Orcamentos() As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações dos Orçamentos."
            ' Repaints the status text before the query runs.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Orçamentos
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "X_VALIDAR_ESTOQUE_GERAR_PEDIDO, " & _
                                         "X_HABILITAR_COMISSAO, " & _
                                         "X_UTILIZAR_VL_CUSTO_DIGITADO, " & _
                                         "CD_CARTEIRA, " & _
                                         "CD_FORMA_PAGAMENTO, " & _
                                         "X_ATUALIZA_REGRA_OBS_GERAR_NF, " & _
                                         "X_FATURAMENTO_RAPIDO, " & _
                                         "DS_IMPOSTOS_PADRAO, " & _
                                         "X_ATUALIZA_VALOR_ORCAMENTO_VENCIMENTO, " & _
                                         "X_STATUS_SITUACAO_FATURAMENTO_LIMITE_CREDITO_DISPONIVEL, " & _
                                         "X_EXPORTAR_OBS_ITEM, " & _
                                         "NR_REGISTROS_HISTORICO_ULTIMAS_VENDAS_ORCAMENTOS, " & _
                                         "X_GERAR_CODIGO_NOME_CLIENTE_OBS_NF, " & _
                                         "X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS, " & _
                                         "X_VALIDAR_DESCONTO_VL_MINIMO_VENDA, " & _
                                         "X_VALIDAR_COMISSAO_TABELA_PRECO, " & _
                                         "X_VALIDAR_VENDAS_APRAZO, " & _
                                         "X_ATUALIZAR_VALORES_FATURAR_ORCAMENTO_VENCIDO, " & _
                                         "NR_DIAS_PADRAO_VENCIMENTO, " & _
                                         "X_VALIDAR_VENCIMENTO, " & _
                                         "CD_STATUS_SITUACAO, " & _
                                         "DS_STATUS_SITUACAO, " & _
                                         "CD_STATUS_PADRAO, " & _
                                         "DS_STATUS_PADRAO, " & _
                                         "DS_VALIDADE_PADRAO, " & _
                                         "VL_SERVICOS_AVISTA, " & _
                                         "X_FINALIZAR_ORCAMENTO_GERAR_PEDIDO, " & _
                                         "X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO, " & _
                                         "X_VALIDAR_CARTEIRA_FORMA_PAGAMENTO, " & _
                                         "NR_RELATORIO_PADRAO, " & _
                                         "X_EMITIR_SOM_ALERTA_ORCAMENTO_PENDENTE, " & _
                                         "X_VALIDA_ESTOQUE, " & _
                                         "X_GRAVAR_ITENS_PESQUISA, " & _
                                         "X_OBS_CARTEIRA_NF, " & _
                                         "X_OBS_FORMA_PAGAMENTO_NF, " & _
                                         "X_OBS_VENDEDOR_NF, " & _
                                         "X_OBRIGAR_INFORMAR_SITUACAO, " & _
                                         "X_EXIBIR_ITENS_PESQUISA, " & _
                                         "X_SUGERIR_OBS_NF_PRODUTO, " & _
                                         "X_FINALIZAR_AUTORIZAR, " & _
                                         "VL_FRETE, " & _
                                         "X_OBRIGATORIO_INFORMAR_TIPO_ORCAMENTO, " & _
                                         "CD_TIPO_ORCAMENTO_PADRAO, " & _
                                         "DS_TIPO_ORCAMENTO_PADRAO, " & _
                                         "X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO, " & _
                                         "Vl_FRETE_TIPO_ORCAMENTO, " & _
                                         "X_GERAR_NF_TRANSFERENCIA_AUTOMATICA, " & _
                                         "X_METODO_CALCULO_MARGEM, " & _
                                         "CD_FRETE, " & _
                                         "X_CANCELAR_NOTA_FISCAL_VINCULADA, " & _
                                         "X_OBRIGAR_INDICADOR_VENDA, " & _
                                         "X_EXIBIR_ADIANTAMENTO_CLIENTE, " & _
                                         "X_METODO_GLOBAL_CALCULO_MARGEM, " & _
                                         "X_PONTO_RETIRADA_OBRIGATORIO " & _
                                         "FROM DBO.SEL_CONFIGURACOES_ORCAMENTOS WHERE " & _
                                         "CD_FILIAL = " & Codigo_Filial & " And " & _
                                         "CD_EMPRESA = " & Codigo_Empresa _
                                         , Ds_Dados, _
                                         "SEL_CONFIGURACOES_ORCAMENTOS")

            Dim Cmd_SQL As String = String.Empty

            ' Restores the idle text once the query call has returned.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Orcamentos = Ds_Dados

        Catch ex As Exception
            ' Same reporting path as the other loaders; the returned DataSet may have no table.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_Orcamentos = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Looks up form-level settings by matching DS_NOMEFORM against Formulario.Name, the form's
    ''' control name rather than its caption. The name sits between single quotes, so a form named
    ''' frm_Pedidos gives DS_NOMEFORM = 'frm_Pedidos'. A Nothing form raises when .Name is read
    ''' inside the Try; the Catch reports it and returns the empty DataSet.
    ''' </summary>
    Public Function Get_Configuracoes_Programa(Formulario As Form) As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Programa."
            ' Pumps messages so the wait text is drawn.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Programa
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "DS_REGRA_OBS, " & _
                                         "X_UTILIZA_DADOS_ADICIONAIS " & _
                                         "FROM DBO.SEL_FORMULARIOS WHERE " & _
                                         "DS_NOMEFORM = '" & Formulario.Name & "'" _
                                         , Ds_Dados, _
                                         "SEL_FORMULARIOS")

            Dim Cmd_SQL As String = String.Empty

            ' Not reached when the lookup throws.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Programa = Ds_Dados

        Catch ex As Exception
            ' Reports the failure with this function's name appended.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_Programa = Ds_Dados
        End Try

    End Function


    ''' <summary>
    ''' Reads NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO and NR_INDICE_CALCULAR_ESTOQUE_MAXIMO for the
    ''' current branch and company. These are the only two columns selected, so any other column
    ''' from SEL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS must be added to the list before callers can read
    ''' it.
    ''' </summary>
    Public Function Get_Configuracoes_Adicionais_Filial() As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Emissão Pré Venda."
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações Adicionais Filial
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, " & _
                                         "NR_INDICE_CALCULAR_ESTOQUE_MAXIMO " & _
                                         "FROM DBO.SEL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE " & _
                                         "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                         "CD_EMPRESA = " & Codigo_Empresa _
                                         , Ds_Dados, _
                                         "SEL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS")

            Dim Cmd_SQL As String = String.Empty

            ' Set only after a successful query call.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Adicionais_Filial = Ds_Dados
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_Adicionais_Filial = Ds_Dados
        End Try

    End Function


    ''' <summary>
    ''' Reads the pre-sale defaults for the current branch and company as code and description
    ''' pairs: CD_CLIENTE_PADRAO with DS_CLIENTE_PADRAO, and the same for carteira, forma de
    ''' pagamento and vendedor. Each description arrives with its code, so callers can fill a field
    ''' without a second lookup.
    ''' </summary>
    Public Function Get_Configuracoes_PreVenda() As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Emissão Pré Venda."
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Emissão Pré Venda
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "CD_CLIENTE_PADRAO, " & _
                                         "DS_CLIENTE_PADRAO, " & _
                                         "CD_CARTEIRA_PADRAO, " & _
                                         "DS_CARTEIRA_PADRAO, " & _
                                         "CD_FORMA_PAGAMENTO_PADRAO, " & _
                                         "DS_FORMA_PAGAMENTO_PADRAO, " & _
                                         "CD_VENDEDOR_PADRAO, " & _
                                         "DS_VENDEDOR_PADRAO " & _
                                         "FROM DBO.SEL_CONFIGURACOES_PDV_PRE_VENDA WHERE " & _
                                         "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                         "CD_EMPRESA = " & Codigo_Empresa _
                                         , Ds_Dados, _
                                         "SEL_CONFIGURACOES_PDV_PRE_VENDA")

            Dim Cmd_SQL As String = String.Empty

            ' Idle text is restored only on success.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_PreVenda = Ds_Dados
        Catch ex As Exception
            ' Reports and still returns the DataSet created above.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_PreVenda = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Loads service-order settings for the current branch and company from
    ''' SEL_CONFIGURACOES_ORDEM_SERVICO. The columns include default carteira and payment codes with
    ''' descriptions, document-type codes for entrada, saida and devolucao, and status defaults.
    ''' Some list items carry a leading space inside the string; SQL ignores it, so the column names
    ''' are unaffected.
    ''' </summary>
    Public Function Get_Configuracoes_OS() As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Ordem de Serviço."
            ' Repaints the status bar before the query.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Ordem de Serviço
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "X_VALIDA_ESTOQUE_MATERIA_PRIMA, " & _
                                         "X_ATUALIZA_REGRA_OBS_GERAR_NF, " & _
                                         "X_PERMITE_DETALHAR_SERVICOS, " & _
                                         "X_TECNICO_VENDEDOR, " & _
                                         "X_FINALIZAR_ORDEM_SERVICO_GERAR_ORCAMENTO, " & _
                                         "CD_CARTEIRA, " & _
                                         "CD_FORMA_PAGAMENTO, " & _
                                         "DS_CARTEIRA, " & _
                                         "DS_FORMA_PAGAMENTO, " & _
                                         "CD_TIPO_DOCUMENTO_ENTRADA, " & _
                                         "CD_TIPO_DOCUMENTO_SAIDA, " & _
                                         "CD_TIPO_DOCUMENTO_DEVOLUCAO, " & _
                                         "NR_FORMA_EXPORTACAO_ORCAMENTO, " & _
                                         " X_CLIENTE_OBRIGATORIO, " & _
                                         "X_VALIDAR_PENDENCIA_FINANCEIRA, " & _
                                         "CD_STATUS_PADRAO, " & _
                                         "DS_STATUS_PADRAO, " & _
                                         "CD_STATUS_SITUACAO, " & _
                                         "DS_STATUS_SITUACAO, " & _
                                         "X_PERMITIR_ALTERAR_OBS_TRANSPORTE_OS_FATURADA, " & _
                                         " X_VALIDA_ESTOQUE, " & _
                                         "X_EXIBIR_OS_CANCELADA, " & _
                                         "X_DESATIVAR_SITUACAO, " & _
                                         "X_GRAVA_OBS_CADASTRO_CLIENTE_NA_OBS_DA_OS, " & _
                                         "X_GERAR_PARCELAS_DT_ENTREGA, " & _
                                         "X_GERAR_ANOTACAO_AGENDA_COMPROMISSO_INDIVIDUAL_PRODUTO_DATA_ENTREGA, " & _
                                         "X_GERAR_ORDEM_PRODUCAO_SOMENTE_PRODUTOS, " & _
                                         "X_VALIDA_ESTOQUE_QUANTIDADE_ORDEM_SERVICO_ANTERIOR, " & _
                                         "X_GERAR_VEICULO_OS_AGRUPADA, " & _
                                         "X_TECNICO_VENDEDOR " & _
                                         " FROM DBO.SEL_CONFIGURACOES_ORDEM_SERVICO WHERE " & _
                                         "CD_FILIAL = " & Codigo_Filial & " And " & _
                                         "CD_EMPRESA = " & Codigo_Empresa _
                                         , Ds_Dados, _
                                         "SEL_CONFIGURACOES_ORDEM_SERVICO")

            Dim Cmd_SQL As String = String.Empty

            ' Only the success path resets the status.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_OS = Ds_Dados

        Catch ex As Exception
            ' Reports the failure; the caller gets the same DataSet, possibly empty.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_OS = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Unlike Get_Configuracoes_OS, this loader filters by the service type alone, not by branch or
    ''' company. Cod_Tipo_Atendimento is a Long, so the WHERE text is always an integer literal; for
    ''' 7 it reads CD_TIPO_ATENDIMENTO = 7.
    ''' </summary>
    Public Function Get_Configuracoes_OS_Tipo_Atendimento(Cod_Tipo_Atendimento As Long) As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Ordem de Serviço."
            ' Shows the same wait text as Get_Configuracoes_OS.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações de Ordem de Serviço
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                         "X_VALIDAR_PLACA, " & _
                                         "X_VALIDAR_ESTOQUE_DETALHAMENTO_PECAS_PRODUTOS " & _
                                         "FROM DBO.TBL_TIPO_ATENDIMENTO WHERE " & _
                                         "CD_TIPO_ATENDIMENTO = " & Cod_Tipo_Atendimento _
                                         , Ds_Dados, _
                                         "TBL_TIPO_ATENDIMENTO")

            Dim Cmd_SQL As String = String.Empty

            ' Reached only if the query call returned.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_OS_Tipo_Atendimento = Ds_Dados

        Catch ex As Exception
            ' Reports the error and returns the DataSet unfilled or partly filled.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_OS_Tipo_Atendimento = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Finds which internal material, conversion unit and CME entry a supplier's own material code
    ''' maps to. The result is a single ConfiguracaoMateriaisFornecedor rather than a DataSet.
    ''' </summary>
    Public Function Get_Configuracoes_Materiais_Fornecedor(CodigoMaterial As String, CodigoFornecedor As String) As ConfiguracaoMateriaisFornecedor

        ' Starts as a new blank instance and is replaced only when the query succeeds. A parse
        ' failure or an exception therefore returns this blank object, never Nothing from this
        ' method itself.
        Dim _retorno As New ConfiguracaoMateriaisFornecedor
        Try

            Dim _codigoFornecedor As Long
            ' TryParse accepts surrounding whitespace and a sign, so " 42 " gives 42. Text such as
            ' "12A" or "" returns at once, before the status bar changes or any query runs. Only
            ' the parsed number, never the raw text, goes into the SQL.
            If Not Long.TryParse(CodigoFornecedor, _codigoFornecedor) Then
                Return _retorno
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações de Compras."
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa configurações dos cadastros - com clientes, fornecedores, etc
            '********************************************************************************
            Dim _sql As New Text.StringBuilder
            ' The aliases give the columns the names the result is read under; CD_MATERIAL, for
            ' example, becomes CodigoMaterial.
            _sql.AppendLine("SELECT FORNECEDOR.CD_MATERIAL as CodigoMaterial,")
            _sql.AppendLine("    Materiais.DS_MATERIAL as DescricaoMaterial,")
            _sql.AppendLine("    FORNECEDOR.CD_UNIDADE_CONVERSAO as CodigoUnidadeConversao,")
            _sql.AppendLine("    UNIDADE.DS_UNIDADE As DescricaoUnidadeConversao,")
            _sql.AppendLine("    CME.CD_CME as CodigoCme,")
            _sql.AppendLine("    CME.DS_CME As DescricaoCme ")
            _sql.AppendLine("FROM TBL_MATERIAIS_FORNECEDOR FORNECEDOR ")
            ' Inner join: a supplier row whose CD_MATERIAL has no match in TBL_MATERIAIS is left
            ' out of the result.
            _sql.AppendLine("  JOIN TBL_MATERIAIS MATERIAIS ")
            _sql.AppendLine("    On MATERIAIS.CD_MATERIAL = FORNECEDOR.CD_MATERIAL ")
            ' Left join keeps the row when the conversion unit is missing;
            ' DescricaoUnidadeConversao then comes back null.
            _sql.AppendLine("  LEFT JOIN TBL_MATERIAIS_UNIDADE UNIDADE ")
            _sql.AppendLine("    On UNIDADE.CD_UNIDADE = FORNECEDOR.CD_UNIDADE_CONVERSAO ")
            _sql.AppendLine("  LEFT JOIN DBO.TBL_CME CME ")
            _sql.AppendLine("    On CME.CD_CME = FORNECEDOR.CD_CME ")
            ' The company test is in the ON clause, not the WHERE. A CME row of another company
            ' therefore only leaves the CME columns null and does not remove the supplier row.
            _sql.AppendLine($"  And CME.CD_EMPRESA = {Codigo_Empresa} ")
            _sql.AppendLine($"WHERE FORNECEDOR.CD_FORNECEDOR = {_codigoFornecedor} ")
            ' Single quotes are doubled so the code stays one string literal: AB'1 becomes
            ' 'AB''1'. A Nothing code comes out of Replace as Nothing and interpolates as an empty
            ' literal.
            _sql.AppendLine($"  And FORNECEDOR.CD_MATERIAL_FORNECEDOR = '{Replace(CodigoMaterial, "'", "''")}' ")
            _sql.AppendLine(" ORDER BY FORNECEDOR.CD_MATERIAL, ")
            ' COALESCE treats a missing CME as 0. Within each material the rows sort by CME code
            ' descending, so with positive codes, rows that have a CME come before rows without
            ' one.
            _sql.AppendLine("       COALESCE(CME.CD_CME, 0) DESC ")

            ' The finished SQL text goes to the repository, and its result, typed as
            ' ConfiguracaoMateriaisFornecedor, replaces the blank instance.
            _retorno = _repositorioBase.BuscarPorQuery(Of ConfiguracaoMateriaisFornecedor)(_sql.ToString())

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The message has the same shape as the other loaders' error text.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}")
        End Try

        ' Single exit point reached by the success path and by the Catch alike.
        Return _retorno

    End Function


    ''' <summary>
    ''' Accepts a barcode only if, after trimming spaces, it is all digits and not all zeros. For
    ''' example, " 00123 " trims to "00123", matches the pattern, and "123" remains after the zeros
    ''' go, so the result is True. "0000" leaves an empty string and gives False, and "12A4" fails
    ''' the pattern.
    ''' </summary>
    Public Function CodigoBarrasXmlValido(ByVal CodigoBarras As String) As Boolean
        ' Null, empty and whitespace-only input is rejected before Trim is applied.
        If String.IsNullOrWhiteSpace(CodigoBarras) Then
            Return False
        End If

        ' VB Trim removes spaces but not tabs, so a tab-padded value passes the check above and
        ' fails here. In .NET, \d also matches non-ASCII Unicode digits.
        If Not Regex.IsMatch(Trim(CodigoBarras), "^\d+$") Then
            Return False
        End If

        ' Leading zeros are stripped only to test what remains; the caller gets a Boolean, never
        ' the trimmed text.
        Return Trim(CodigoBarras).TrimStart("0"c).Length > 0
    End Function

    ''' <summary>
    ''' Reads DS_REGRA_OBS_IMPOSTOS_SERVICOS and the PR_INSS and PR_IRRF rates of one material.
    ''' Unlike the other loaders it does not use Set_Data_Pesquisa. It opens an ADO recordset itself
    ''' and copies the rows into the DataSet under the table name SEL_MATERIAIS.
    ''' </summary>
    Public Function Get_Configuracoes_Materiais_Servicos(Cod_Material As String) As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try

            ' The code is concatenated unquoted after CD_MATERIAL =, so non-numeric text returns
            ' the empty DataSet before the status bar changes or any query runs.
            If Not IsNumeric(Cod_Material) Then
                Return Ds_Dados
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Ordem de Serviço."
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa dados de Material de Serviço
            '********************************************************************************
            Dim Cmd_SQL As String = String.Empty

            ' Builds the query as text so it can be handed to Abrir_RecordSet together with the
            ' recordset.
            Cmd_SQL = "SELECT " & _
                      "DS_REGRA_OBS_IMPOSTOS_SERVICOS, " & _
                      "PR_INSS, " & _
                      "PR_IRRF " & _
                      "FROM DBO.SEL_MATERIAIS  WHERE " & _
                      "CD_MATERIAL = " & Cod_Material

            With Rs_Dados

                ' The recordset uses the shared ConexaoBd.CnBanco connection rather than one of
                ' its own.
                .ActiveConnection = ConexaoBd.CnBanco
                ' The cursor location must be set before Abrir_RecordSet opens the recordset,
                ' since ADO does not allow changing it on an open one. A client cursor brings the
                ' whole result to the client to be copied.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Abrir_RecordSet receives this method's name along with the SQL. The query text
                ' is cleared right after, since the open recordset no longer needs it.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, String.Empty, 0, Rs_Dados, Cmd_SQL)
                Cmd_SQL = String.Empty

                ' Rows move into Ds_Dados as table SEL_MATERIAIS here, so closing the recordset
                ' next does not lose them.
                Preencher_DataSet(Ds_Dados, Rs_Dados, "SEL_MATERIAIS")

                ' State 1 is ADO's open state; closing only then avoids the error ADO raises when
                ' Close is called on a recordset that is not open.
                If .State = 1 Then .Close()
            End With

            ' Dropping the reference lets the COM recordset be released.
            Rs_Dados = Nothing
            Cmd_SQL = String.Empty

            ' Idle text is set only when every step above succeeded.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Materiais_Servicos = Ds_Dados
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            ' Returns the DataSet even if the copy never happened.
            Get_Configuracoes_Materiais_Servicos = Ds_Dados
        End Try

    End Function

    ''' <summary>
    ''' Reads an entity's default codes with their descriptions (carteira, payment form, price
    ''' table, vendedor, transportador, frete, moeda). The filter is the current company and the
    ''' given entity; the branch plays no part.
    ''' </summary>
    Public Function Get_Configuracoes_Padrao_Entidade(Cod_Entidade As String) As DataSet

        Dim Ds_Dados As New DataSet
        Dim Rs_Dados As New ADODB.Recordset

        Try

            ' A non-numeric entity code returns the empty DataSet at once. Otherwise the code is
            ' concatenated unquoted after CD_ENTIDADE =, for example CD_ENTIDADE = 150.
            If Not IsNumeric(Cod_Entidade) Then
                Return Ds_Dados
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Padrão Entidade."
            ' Pumps messages so the wait text shows before the query.
            Application.DoEvents()

            '********************************************************************************
            'Pesquisa Configurações padrão Entidade
            '********************************************************************************
            Procedures.Set_Data_Pesquisa("SELECT " & _
                                      "CD_CARTEIRA, " & _
                                      "CD_FORMA_PAGAMENTO, " & _
                                      "CD_TABELA_PRECO, " & _
                                      "CD_VENDEDOR, " & _
                                      "CD_TRANSPORTADOR, " & _
                                      "CD_FRETE, " & _
                                      "CD_MOEDA, " & _
                                      "DS_CARTEIRA, " & _
                                      "DS_FORMA_PAGAMENTO, " & _
                                      "DS_TABELA_PRECO, " & _
                                      "DS_VENDEDOR, " & _
                                      "DS_TRANSPORTADOR, " & _
                                      "DS_FRETE, " & _
                                      "DS_MOEDA " & _
                                      "FROM DBO.SEL_ENTIDADES_DADOS_PADROES WHERE " & _
                                      "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & Cod_Entidade _
                                      , Ds_Dados, _
                                      "SEL_ENTIDADES_DADOS_PADROES")
            Dim Cmd_SQL As String = String.Empty

            ' Not reached when the query call throws.
            frm_Principal.st_Status.Text = "Pronto."
            Get_Configuracoes_Padrao_Entidade = Ds_Dados
        Catch ex As Exception
            ' Reports the error with this function's name and falls through to return the DataSet.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name)
            Get_Configuracoes_Padrao_Entidade = Ds_Dados
        End Try

    End Function

End Module
