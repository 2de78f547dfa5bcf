' Loads configuration rows for the logged-in branch, user, payment method, system defaults and an
' entity into DataSets for callers to read. Four of the loaders share one pattern: show a waiting
' message on the main form's status bar, pump messages so the label repaints, run a single SELECT,
' then reset the status and return the DataSet. On an exception those four report through
' Trata_Erros and still return their DataSet, which may hold no tables. The branch and user
' queries rely on Codigo_Filial, Codigo_Empresa and Codigo_Usuario being set in shared state
' beforehand. Option Compare Text makes string comparisons with = and Like in this file
' case-insensitive.
Option Compare Text

Imports ADODB
Imports System.Data.SqlClient
Imports System.Math
Imports System.Text
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Globalization.NumberStyles
Imports dalroLor.FuncoesMdiFilhaViewModel
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Framework.Configuracoes
Imports dalroLor.FuncoesMdiFilhaModel
Imports Mivorio.FormBase
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Runtime.CompilerServices
Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports dalroLor.FuncoesConexaoBancoDados
Imports Mivorio.Framework

Partial Module Funcoes

#Region "Get Dados"

    ''' <summary>
    ''' Returns the branch-level settings row for the current company and branch, stored under the
    ''' table name TBL_EMPRESAS_FILIAIS so callers can index Tables("TBL_EMPRESAS_FILIAIS").
    ''' </summary>
    Public Function Get_Configuracoes_Filial() As DataSet

        Dim Dados As New DataSet
        Dim rs As New ADODB.Recordset

        Try

            ' DoEvents lets the status label repaint before the query blocks the UI thread;
            ' without it the waiting text would not appear until the query finished.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            ' Codigo_Filial and Codigo_Empresa are concatenated straight into the WHERE clause, so
            ' both must be set before this runs. For example, branch 3 of company 1 produces WHERE
            ' CD_FILIAL = 3 AND CD_EMPRESA = 1.
            Set_Data_Pesquisa("SELECT CD_CONTA_CTB_JURO_REC, CD_HISTORICO_JURO_REC, DS_SOFTWARE_NFSE, X_NOME_VENDA_MATERIAIS, CD_ALMOXARIFADO_PADRAO, CD_HISTORICO_ADIANTAMENTO_CLIENTE, CD_HISTORICO_ADIANTAMENTO_FORNECEDOR, NR_REGIME_APURACAO_CUSTOS, NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA, X_VALIDAR_LICENCA_POLICIA_FEDERAL_ENTIDADE, X_USA_CONTROLE_ENTREGA, X_NOME_VENDA_MATERIAIS, NR_RENASEM, X_HABILITAR_PERSONALIZACAO_MENU, CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR, CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR, CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP, CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP, X_INTEGRA_Q_DRIVE FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, Dados, "TBL_EMPRESAS_FILIAIS", 0)

            Dim sSql As String

            sSql = String.Empty

            ' The status is reset only on the success path. When the query throws, the label keeps
            ' the waiting message.
            frm_Principal.st_Status.Text = "Pronto."

            Return Dados

        Catch ex As Exception
            ' The error text combines the exception message with the current method name, taken by
            ' reflection, so the report identifies which loader failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

            ' Returns the same DataSet instance, which may be empty or partly filled, so callers
            ' must check that the table and row exist before reading columns.
            Return Dados

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same flow as Get_Configuracoes_Filial, reading the five extra columns kept for the same
    ''' company and branch pair in a separate table.
    ''' </summary>
    Public Function Get_Configuracoes_Filial_Dados_Adicionais() As DataSet

        Dim Dados As New DataSet
        Dim rs As New ADODB.Recordset

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            ' The key comes from the same shared Codigo_Filial and Codigo_Empresa values as the
            ' main branch query, so both loaders always describe the same branch.
            Set_Data_Pesquisa("SELECT DS_BANCO_DADOS_SKC, DS_SENHA_SKC, DS_USUARIO_SKC, NR_PORTA_SKC, DS_ENDERECO_SERVIDOR_SKC FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, Dados, "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", 0)

            Dim sSql As String

            sSql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            Return Dados

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

            Return Dados

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Builds the per-user permission and preference query and hands it to viewModel.GetDataSet.
    ''' There is no Try block here, so any exception goes to the caller instead of Trata_Erros, and
    ''' the status bar is not touched.
    ''' </summary>
    Public Function Get_Configuracoes_Usuario() As DataSet

        ' Every fragment ends with a space before the next & so tokens do not run together, as in
        ' "CD_VENDEDOR_INTERNO " followed by "FROM". Only the last fragment is interpolated, and
        ' it inserts Codigo_Usuario into the WHERE clause. When adding a column, keep the comma
        ' and the trailing space.
        Dim query = "SELECT X_EXIBIR_COMPROMISSOS_PENDENTE, X_COMISSAO_ORCAMENTO, X_EDOC, " &
        "X_EXIBIR_PENDENCIAS_FINANCEIRAS_ORCAMENTOS, NR_DIAS_LOGAR_SISTEMA, X_PERMITIR_GERAR_SOLICITACAO_TRF, X_PERMITIR_GERAR_SOLICITACAO_TRF_SEM_ESTOQUE, X_PERMITIR_GERAR_SOLICITACAO_TRF_DIFERENCA_ESTOQUE, " &
        "CD_DEPARTAMENTO, DS_DEPARTAMENTO, X_PERMITIR_ALTERAR_DESCONTO_ORCAMENTO_NF, X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC, " &
        "X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC, VL_MAXIMO_AVANCAR_SITUACAO_ORCAMENTOS, X_PERMITE_ALTERAR_VALOR_LIMITE_CREDITO, " &
        "X_VISUALIZA_PRODUTO_INATIVOS, X_COPIAR_ORCAMENTO, X_EXIBIR_MARGEM_ORCAMENTOS, X_PERMITIR_VALOR_ABAIXO_MINIMO_CONDICOES_ESPECIAIS, " &
        "X_USAR_PADRAO_PARCIAL_IMPORTAR_PEDIDO, X_PERMITIR_ZERAR_ITENS_ENTREGA_NF, CD_TIPO_ATENDIMENTO_OS_PADRAO, " &
        "CD_GRUPO, NR_OPERACAO_CONFIRMAR_SITUACAO_NF, PR_MAXIMO_DESCONTO_SAIDAS, X_PERMITIR_DESCONTO_ITEM, X_PERMITIR_GERAR_LANCAMENTO_FINANCEIRO_UNICO_CR, X_ALTERA_ORCAMENTO_VENCIDO, X_ALTERA_REQUISICAO_PARCIAL, X_ALTERA_VALOR_REQUISICAO, " &
        "X_PERMITIR_EDITAR_VALOR_MARKUP_CALCULADO, X_HABILITAR_FILTRO_ORCAMENTOS_PENDENTES, X_EXIBIR_CARACTERISTICA_PRODUTO_CONSULTA_ESTOQUE, " &
        "X_SUGERIR_DATA_ATUAL_LOGIN, X_BAIXA_FINANCEIRO_COM_REMESSA, X_EXIBIR_ORCAMENTOS_PENDENTES_SOMENTE_FILIAL_LOGADA, " &
        "X_EXIBIR_PEDIDOS_PENDENTES_SOMENTE_FILIAL_LOGADA, X_PERMITIR_DESBLOQUEAR_REGISTRO, X_PERMITIR_FUNCAO_ATUALIZAR_VL_UNITARIO, " &
        "X_PERMITIR_INFORMAR_ALMOXARIFADO, X_PERMITIR_DIGITAR_QUANTIDADE_CONFERENCIA_ESTOQUE, X_PERMITE_NF_COMPRA_SEM_ORDEM_COMPRA, " &
        "X_FINALIZAR_ENTRADA_TRANSFERENCIA, X_PERMITE_DESCONTO_ITEM_EM_PROMOCAO_PDV, " &
        "X_BLOQUEAR_TELA_REQUISICAO_AUTORIZACAO_PENDENTE, X_AUTORIZAR_REQUISICAO, X_MENSAGEM_REQUISICAO_PENDENTES, NR_SEGUNDOS_PESQUISA_REQUISICAO_PENDENTES, " &
        "X_EXIBIR_SOMENTE_REQUISICAO_NAO_AUTORIZADOS, NR_MINIMO_CARACTER_PESQUISAS, NR_ESTILO_IMPRESSAO, NR_DESTINO_IMPRESSAO, " &
        "X_BAIXAR_FINANCEIRO_DEVOLUCAO, X_PERMITIR_SELECIONAR_PROMOCAO, X_EXIBIR_CONFIGURAR_IMPRESSAO, " &
        "X_EXIBIR_SOMENTE_ORCAMENTOS_NAO_AUTORIZADOS, NR_SEGUNDOS_PESQUISA_ORCAMENTOS_PENDENTES, X_MENSAGEM_ORCAMENTOS_PENDENTES, " &
        "X_BLOQUEAR_TELA_AUTORIZACAO_PENDENTE, X_AUTORIZAR_ORCAMENTO, X_CONFERENCIA_PRODUTOS_OUTRAS_NF, X_CONFERENCIA_PRODUTOS, " &
        "X_CONFERENCIA_PRODUTOS_NF_ENTRADA, X_CONFERENCIA_PRODUTOS_NF_ENTRADA_TRF, " &
        "X_CONFERENCIA_PRODUTOS_NF_VENDA, X_CONFERENCIA_PRODUTOS_CONTAGEM, " &
        "X_EXIBIR_PENDENCIAS_FINANCEIRAS_LANCAMENTO, X_UTILIZAR_FORMA_PAGAMENTO_TITULO_AGRUPAMENTO_FATURA, " &
        "X_BAIXA_CHEQUE, NR_DIAS_ALTERAR_LANCAMENTOS, NR_METODO_PADRAO_AGRUPAMENTO_FATURA, X_PERMITIR_ALTERAR_OPCOES_AGRUPAMENTO_FATURA, " &
        "X_CONTROLA_IMPRESSAO_NOTA_FISCAL, DS_IMPRESSORA_PADRAO_DANFE, X_PERMITIR_CONFIGURAR_COLUNAS, " &
        "X_PERMITIR_BAIXAR_ADIANTAMENTO_ENTIDADE, X_PERMITIR_REIMPRIMIR_NOTA_FISCAL, X_AUTORIZA_PAGAMENTO, X_EXIBIR_COMPROMISSOS_OUTROS_USUARIOS, " &
        "X_PERMITIR_CRIAR_COMPROMISSOS_OUTROS_USUARIOS, X_COMISSAO_NF, X_ALTERAR_CME, X_ALTERAR_ICMS, X_BLOQUEAR_GERAR_NF_AUTOMATICA, " &
        "X_VISUALIZAR_TOTAL_ORDEM_SERVICO, NR_SEGUNDOS_PESQUISA_ORDEMCOMPRA_PENDENTES, NR_SEGUNDOS_PESQUISA_ESTOQUE_MINIMO, X_PERMITIR_COPIAR_NF_VENDA, " &
        "X_PERMITIR_ALTERAR_FORMA_PGTO_REQUISICAO, X_PERMITIR_ALTERAR_CARTEIRA_REQUISICAO, X_ALTERA_VALOR_PRE_VENDA, " &
        "NR_PERMISSAO_GERAR_MARKUP, X_SOLICITAR_SENHA_INTERNET_PROXY, X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA, X_AUTORIZA_ATIVAR_INATIVAR_CLIENTE, X_VENDEDOR, X_PERMITIR_ALTERAR_ORDEM_COMPRA_AUTORIZADA, " &
        "X_PERMITE_IMPRIMIR_DANFE_CANCELADA, X_PERMITIR_GERAR_CONTAS_APAGAR_APARTIR_DA_PROJECAO_FINANCEIRA, X_PERMITE_CANCELAR_PEDIDO, " &
        "X_PERMITE_IMPORTAR_ORDEM_COMPRA_PARCIALMENTE, X_PERMITE_FINALIZAR_CONFERENCIA_CEGA, X_SOLICITAR_BAIXA_ADIANTAMENTO_NFV, " &
        "X_AUTORIZA_DESCONTO_TITULO_VENCIDO, NR_PERMISSAO_ACESSO_IMPRESSAO_RELATORIO_CONFERENCIA, X_PERMITE_ATUALIZAR_SITUACAO_TITULOS, " &
        "X_ADMINISTRADOR, X_EXIBIR_ORDEM_SERVICO_PENDENTE, X_PERMITE_COPIAR_PEDIDO, X_PERMITE_IMPORTAR_MULTIPLAS_ORDENS, X_PERMITE_EXCLUSAO_MULTIPLA_BAIXA_TITULO, X_PERMITE_LIBERAR_VENDA_APRAZO, DS_PRIMEIRA_ABA_PAINEL_GERENCIAL, " &
        "DS_SEGUNDA_ABA_PAINEL_GERENCIAL, DS_TERCEIRA_ABA_PAINEL_GERENCIAL, DS_QUARTA_ABA_PAINEL_GERENCIAL, X_PAINEL_FATURAMENTO_CLIENTES_MAIS_VENDAS, " &
        "X_PAINEL_FATURAMENTO_PRODUTOS_MAIS_VENDAS, X_PAINEL_FATURAMENTO_FATURAMENTO_PRAZO_AVISTA, X_PAINEL_FATURAMENTO_FATURAMENTO_PERIODO, " &
        "X_PAINEL_FATURAMENTO_ESTADOS_MAIS_VENDAS, X_PAINEL_FATURAMENTO_CIDADES_MAIS_VENDAS, X_PAINEL_FINANCEIRO_CONTAS_A_RECEBER, " &
        "X_PAINEL_FINANCEIRO_CONTAS_A_PAGAR, X_PAINEL_FINANCEIRO_PRAZO_MEDIO_RECEBIMENTO, X_PAINEL_FINANCEIRO_PRAZO_MEDIO_PAGAMENTO, X_PERMITIR_AGRUPAR_FATURA_VENCIDA, X_PERMITE_AGRUPAR_FATURA_AGRUPADA, " &
        "X_PAINEL_FATURAMENTO_FORMAS_PAGAMENTO, X_PAINEL_FINANCEIRO_BOLETOS_EMITIDOS, X_PAINEL_FINANCEIRO_CHEQUES_RECEBIDOS, X_PAINEL_FINANCEIRO_CHEQUES_EMITIDOS, " &
        "X_PAINEL_COMPRAS_FORNECEDOR_MAIS_COMPRAS, X_PAINEL_COMPRAS_PRODUTOS_MAIS_COMPRAS, X_PAINEL_COMPRAS_COMPRAS_PERIODO, " &
        "X_PAINEL_ESTOQUE_MAIOR_ESTOQUE, X_PAINEL_ESTOQUE_PRAZO_MEDIO_ESTOCAGEM, X_VISUALIZA_VALOR_OS, X_AUTORIZA_DESCONTO_FINANCEIRO, " &
        "X_ALTERA_VALOR_ORCAMENTO, X_HABILITAR_FILTRO_ORDENS_SERVICO_PENDENTES, X_PERMITE_ALTERAR_VENDEDOR, X_CONTROLA_REIMPRESSAO_REQUISICAO, X_CONTROLA_IMPRESSAO_REQUISICAO, X_PAINEL_FATURAMENTO_RANKING_VENDAS, " &
        "CD_VENDEDOR_INTERNO " &
        $"FROM DBO.SEL_USUARIOS_PESQUISA_SIMPLIFICADA WHERE CD_CODUSUARIO = {Codigo_Usuario}"

        ' The second argument names the table, so callers read the result through
        ' Tables("SEL_USUARIOS_PESQUISA_SIMPLIFICADA").
        Return viewModel.GetDataSet(query, "SEL_USUARIOS_PESQUISA_SIMPLIFICADA")

    End Function

    ''' <summary>
    ''' Returns the promotional-product discount limit for one payment method. The code arrives as a
    ''' String because it usually comes from UI fields.
    ''' </summary>
    Public Function Get_Configuracoes_FrPagto(ByVal Cod_Forma_Pagamento As String) As DataSet

        Dim Dados As New DataSet
        Dim rs As New ADODB.Recordset

        Try

            ' This guard runs before the status bar is changed and before any SQL is built. A code
            ' such as "12" goes on to the query, while "" or "abc" returns an empty DataSet with
            ' no tables, so callers must handle a missing table.
            If IsNumeric(Cod_Forma_Pagamento) = False Then
                Return Dados
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações dos Pedidos."
            Application.DoEvents()

            ' The code has already passed IsNumeric and is appended as text. A numeric input of 5
            ' therefore yields WHERE CD_FORMA_PAGAMENTO = 5.
            Set_Data_Pesquisa("SELECT PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO FROM DBO.SEL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, Dados, "SEL_FINANCEIRO_FORMAS_PAGAMENTO", 0)

            Dim sSql As String

            sSql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            Return Dados

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

            Return Dados

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Wraps the system-defaults query in error handling. The Catch has no Return, so after
    ''' Trata_Erros runs the function ends with its default value, Nothing. Callers must test for
    ''' Nothing, not only for an empty DataSet.
    ''' </summary>
    Public Function Get_Configuracoes_Padrao_Sistema() As DataSet
        Try
            ' The table name passed here must match what callers look up in the returned DataSet.
            Return viewModel.GetDataSet(ObterConfiguracoesPadraoSistema(), "SEL_CONFIGURACOES_PADRAO_SISTEMA")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Builds the column list for the system-defaults view, one column per line. AppendLine ends
    ''' each piece with a newline, and the SQL parser treats that as whitespace.
    ''' </summary>
    Private Function ObterConfiguracoesPadraoSistema() As String
        Dim str As New StringBuilder
        ' Each column line ends with a comma except the last one before FROM. A new column must go
        ' above X_UTILIZA_TAGS_COMPRAS_GOVERNAMENTAIS, or be added with a comma, to keep the list
        ' valid.
        str.AppendLine("SELECT X_SUGERIR_DATA_LANCAMENTO_DESDOBRAMENTO, ")
        str.AppendLine("       NR_PADRAO_CONFIGURACAO_COLUNAS_PESQUISAS, ")
        str.AppendLine("       X_IMPRIMIR_BOLETO_GERAR_DANFE, ")
        str.AppendLine("       NR_COPIAS_GERAR_DANFE, ")
        str.AppendLine("       X_PERMISSAO_USUARIO_FILIAL, ")
        str.AppendLine("       X_GRUPO_CLIENTE_OBRIGATORIO, ")
        str.AppendLine("       X_ATUALIZAR_OBSERVACAO_ITEM_SERIE, ")
        str.AppendLine("       X_EXIBIR_PRODUTO_INATIVO_CONSULTA_ESTOQUE, ")
        str.AppendLine("       X_VENDEDOR_VISUALIZA_SOMENTE_ORCAMENTOS_PROPRIOS, ")
        str.AppendLine("       X_VENDEDOR_VISUALIZA_SOMENTE_NOTA_VENDA_PROPRIOS, ")
        str.AppendLine("       X_VALIDAR_FILIAL_PRODUTO_PROMOCAO, ")
        str.AppendLine("       X_VENDEDOR_VISUALIZA_SOMENTE_PEDIDOS_PROPRIOS, ")
        str.AppendLine("       X_VALIDAR_DESCONTO_MARCA, ")
        str.AppendLine("       X_ATUALIZAR_CONTA_CONTABIL_ATUALIZAR_ENTIDADE, ")
        str.AppendLine("       X_CONTABILIZAR, ")
        str.AppendLine("       X_CONFIGURA_COLUNA_GRID_PESQUISA, ")
        str.AppendLine("       X_ATUALIZAR_TABELA_PRECO_ALTERAR_VL_VENDA_PRODUTO, ")
        str.AppendLine("       X_ENVIAR_EMAIL_TRANSPORTADOR, ")
        str.AppendLine("       X_PERMITIR_ALTERAR_CLIENTE_LANCAMENTOS_SAIDA, ")
        str.AppendLine("       X_CONTROLAR_ESTOQUE_SERVICOS, ")
        str.AppendLine("       X_PERMITIR_ENTIDADE_DUPLICADA, ")
        str.AppendLine("       NR_MAPA_LOCALIZACAO, ")
        str.AppendLine("       DS_CAMINHO_IMPORTAR_NFE, ")
        str.AppendLine("       X_RATEAR_DESCONTO_PRODUTO_PROMOCAO, ")
        str.AppendLine("       X_BLOQUEAR_REGISTROS_EM_EDICAO, ")
        str.AppendLine("       X_UTILIZAR_DESCONTO_QUANTIDADE, ")
        str.AppendLine("       X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO, ")
        str.AppendLine("       X_PERMITIR_COD_IDENTIFICACAO_IGUAL_CODBARRA_DETALHAMENTO, ")
        str.AppendLine("       X_CONTA_CORRENTE_OBRIGATORIA_REL_FINANCEIRO_EXTRATO, ")
        str.AppendLine("       X_EXIBIR_ITENS_DEVOLUCAO_CUPOM, ")
        str.AppendLine("       X_PERMITIR_DEVOLUCAO_PARCIAL_CUPOM, ")
        str.AppendLine("       PR_CURVA_ABC_A, ")
        str.AppendLine("       PR_CURVA_ABC_B, ")
        str.AppendLine("       PR_CURVA_ABC_C, ")
        str.AppendLine("       X_EXIBIR_ADIANTAMENTO_TODAS_FILIAIS, ")
        str.AppendLine("       X_CLASSIFICACAO_CLIENTE_OBRIGATORIO, ")
        str.AppendLine("       X_DIGITAR_QUANTIDADE_CONFERENCIA_PRODUTOS, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS_NF_ENTRADA, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS_NF_ENTRADA_TRF, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS_NF_VENDA, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS_PDV, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS_OUTRAS_NF, ")
        str.AppendLine("       NR_METODO_CONFERENCIA_PRODUTOS_CONTAGEM, ")
        str.AppendLine("       X_CONFERENCIA_PRODUTOS, ")
        str.AppendLine("       X_CONFERENCIA_PRODUTOS_NF_ENTRADA, ")
        str.AppendLine("       X_CONFERENCIA_PRODUTOS_NF_ENTRADA_TRF, ")
        str.AppendLine("       X_CONFERENCIA_PRODUTOS_NF_VENDA, ")
        str.AppendLine("       X_CONFERENCIA_PRODUTOS_CONTAGEM, ")
        str.AppendLine("       X_PERMITIR_ITEM_DUPLICADO_ENTRADAS, ")
        str.AppendLine("       NR_FILTRO_PADRAO_MONTAGEM_CARGA, ")
        str.AppendLine("       X_GERAR_LOTE_CONSUMO_IGUAL_LOTE_PRODUZIDO_ORDEM_PRODUCAO, ")
        str.AppendLine("       X_EXIBIR_CONTAS_DEPENDENTES_PESQUISA_CTB, ")
        str.AppendLine("       X_ZERAR_DECONTO_ITEM, ")
        str.AppendLine("       X_BLOQUEAR_DESCONTO_CABECALHO_ITEM, ")
        str.AppendLine("       X_PERMITIR_PRODUTO_MESMO_CODIGO_IDENTIFICACAO, ")
        str.AppendLine("       X_MOSTRAR_TODOS_PRODUTOS_PROMOCAO, ")
        str.AppendLine("       X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA, ")
        str.AppendLine("       X_EXIBIR_ESTOQUE_PESQUISA_MATERIAIS, ")
        str.AppendLine("       X_PERMITIR_ITEM_DUPLICADO, ")
        str.AppendLine("       X_NOVO_REGISTRO_GRAVAR_DETALHAMENTO, ")
        str.AppendLine("       NR_FORMATO_LETRAS, ")
        str.AppendLine("       X_USA_ATALHO_MENU, ")
        str.AppendLine("       X_IDENTIFICACAO_MATERIAL_OBS, ")
        str.AppendLine("       X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS, ")
        str.AppendLine("       X_GRAVAR_CODIGO_VENDEDOR_EXTERNO_CADASTRO_NOVO_CLIENTE, ")
        str.AppendLine("       X_VALIDAR_CLIENTES_FILIAL, ")
        str.AppendLine("       X_ENVIAR_EMAIL_NOTAS_FATURAMENTO, ")
        str.AppendLine("       X_GRAVAR_SERIE_AO_DIGITAR, ")
        str.AppendLine("       X_EMAIL_CLIENTE_OBRIGATORIO, ")
        str.AppendLine("       X_DDD_TELEFONE_CLIENTE_OBRIGATORIO, ")
        str.AppendLine("       X_VALIDAR_NATUREZA_SAIDA_GRADE_TRIBUTARIA, ")
        str.AppendLine("       NR_PADRAO_ORDENACAO_ESTOQUE_PESQUISA_MATERIAIS, ")
        str.AppendLine("       X_CRIAR_CONTA_CONTABIL_PLANO_TODAS_EMPRESAS, ")
        str.AppendLine("       X_VALIDAR_ENTIDADES_ESPECIFICAS_MATERIAL, ")
        str.AppendLine("       NR_TEMPO_MESES_CALCULO_SUGESTAO_COMPRA, ")
        str.AppendLine("       X_VERIFICAR_LIMITE_PRODUTO_PF_ANTES_DT_VENCIMENTO_PF, ")
        str.AppendLine("       X_VERIFICAR_LIMITE_PRODUTO_EXERCITO_ANTES_DT_VENCIMENTO_EXERCITO, ")
        str.AppendLine("       X_VALIDAR_PESSOAS_AUTORIZADAS, ")
        str.AppendLine("       X_PERMITE_ALTERAR_VEICULOS_NOVOS, ")
        str.AppendLine("       NR_METODO_PERIODO_CONTABIL, ")
        str.AppendLine("       X_SUGERIR_ALMOXARIFADO_CONSULTA_ESTOQUE, ")
        str.AppendLine("       X_DESDOBRAMENTO_CUSTO_OBRIGATORIO, ")
        str.AppendLine("       X_GERA_CODIGO_BARRAS_PRODUTOS_NOVOS, ")
        str.AppendLine("       X_BLOQUEAR_LCTO_DIAS_VENDA_VENCIDO, ")
        str.AppendLine("       X_UTILIZA_CUSTO_MEDIO_MATRIZ_INVENTARIO, ")
        str.AppendLine("       X_INFORMAR_MOTIVO_ALTERACAO_PRECO_VENDA, ")
        str.AppendLine("       X_CLIENTE_SIMPLIFICADO_BLOQUEAR_VENDAS_A_PRAZO, ")
        str.AppendLine("       X_UTILIZAR_CODIGO_INTERNO_IMPORTACAO_XML, ")
        str.AppendLine("       X_CONTA_GERENCIAL_OBRIGATORIA,  ")
        ' This is the final column, so it has no trailing comma; a comma here would put one
        ' directly in front of FROM.
        str.AppendLine("       X_UTILIZA_TAGS_COMPRAS_GOVERNAMENTAIS  ")
        ' There is no WHERE clause, so every row of the view comes back. Any single-row assumption
        ' depends on the view's content.
        str.AppendLine("FROM SEL_CONFIGURACOES_PADRAO_SISTEMA ")
        Return str.ToString
    End Function

    ''' <summary>
    ''' Reads whether an entity uses the tax grid. This is the only loader in the file that binds
    ''' its key as a parameter instead of concatenating it.
    ''' </summary>
    Public Function Get_Configuracoes_Entidades(ByVal Cod_Entidade As String) As DataSet

        Dim Dados As New DataSet
        Dim rs As New ADODB.Recordset

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Entidade."
            Application.DoEvents()

            Dim sSql As String = ""

            ' OleDb uses the positional ? placeholder, so the one parameter added below fills it.
            sSql = "SELECT X_UTILIZA_GRADE_TRIBUTARIA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?"

            ' The adapter is built from the connection string, not from the connection object.
            ' Fill opens and closes its own connection, so CnBanco's open state does not matter
            ' here.
            Dim data As New OleDb.OleDbDataAdapter(sSql, CnBanco.ConnectionString)
            ' OleDb binds parameters by position and ignores the name, so "@CD_ENTIDADE" is only a
            ' label. The value is sent as the String received, and an extra ? in the SQL would
            ' need a matching Add in the same order.
            data.SelectCommand.Parameters.AddWithValue("@CD_ENTIDADE", Cod_Entidade)
            ' Fill creates the TBL_ENTIDADES table inside Dados. If the entity does not exist, the
            ' table is present but has zero rows.
            data.Fill(Dados, "TBL_ENTIDADES")

            sSql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            Return Dados

        Catch ex As Exception

            ' Any failure, including an open or conversion error raised by Fill, is reported with
            ' this method's name. Dados is then returned and may lack the TBL_ENTIDADES table.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

            Return Dados

        Finally

        End Try

    End Function

#End Region

End Module
