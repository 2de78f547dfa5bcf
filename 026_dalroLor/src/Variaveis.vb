Imports System.Collections.Generic

''' <summary>
''' Estado global da sessão lido e gravado pelas telas (usuário, empresa e filial logados, teclas de
''' atalho do usuário, o que a última pesquisa devolveu, fórmulas de relatório e as configurações
''' lidas no login). Os tipos seguem o uso que as telas fazem de cada valor.
''' </summary>
Public Module Variaveis

    ''' <summary>Estado dos botões passado a Controla_Botoes depois que um registro foi localizado.</summary>
    Public Enum Enumerador_Botao As Byte
        Localizar = 4
    End Enum

    '** Tela e pesquisa
    Public _tempoFixoPesquisaZen As Integer
    Public Codigo_Item_Pesquisado As Int64
    Public Codigo_Pesquisado As Int64
    Public CodigoPesquisado As String
    Public CodigoPesquisadoLabel As String
    Public codigos_Pesquisados As String
    Public DescricaoProdutoPesquisado As String
    Public frm_Chamou As String
    Public frm_Chamou_Relatorio As String
    Public frm_Nome As String
    Public Lista_Inscricao_Substituto_Tributario_Filial As List(Of Inscricao_Substituto_Tributario_Filial)
    Public Lista_Pendencias_Financeiras As List(Of Pendencias_Financeiras)
    Public Lista_Pesquisa_Configurada_Grupo_Usuario As List(Of Pesquisa_Configurada_Grupo_Usuario)
    Public ListaCodigosProdutoPesquisado As String
    Public loteIndisponivel As String = ""
    Public SalvouConfiguracaoColunasGrid As Boolean
    '** Grade cujas colunas a tela de configuração de colunas edita (ConfigurarColunasGrid)
    Public NomeGridConfigurarColunas As String
    '** Item do endereço de entrega escolhido em frm_PesqEntidades_Endereco_Entrega (vazio: nenhum)
    Public ItemEnderecoEntrega As String = ""
    Public SelecionouRegistroPesquisa As Boolean
    Public Tela_Cliente As String
    Public txt_DescCampo As String
    Public txt_Provider As String

    '** Teclas de atalho do usuário
    Public Cd_Ajuda As Int32
    Public Cd_Campo_Pesq As Int32
    Public Cd_Cancelar As Int32
    Public Cd_Editar As Int32
    Public Cd_Excluir As Int32
    Public Cd_Imprimir As Int32
    Public Cd_InfoTab As Int32
    Public Cd_Novo As Int32
    Public Cd_Pesquisar As Int32
    Public Cd_Sair As Int32
    Public Cd_Salvar As Int32

    '** Login: usuário, empresa e filial
    Public Cd_Conta_Ctb_Cliente_Exterior As Int32
    Public Cd_EANEmpresa As Int64
    Public Cd_SPID_BD As Int32
    Public Cod_Grupo_Usuario As String = ""
    Public Cod_Status_Situacao_Faturamento_Orcamento As Int64
    Public Cod_Usuario_Autorizou_Desconto As String
    Public Codigo_Campo As Int32
    Public Codigo_Cliente As String
    Public Codigo_Empresa As Int64
    Public Codigo_Empresa_Mivorio_Tributario As Int64
    Public Codigo_Filial As Int64
    Public Codigo_Usuario As Int64
    Public Codigo_Usuario_Funcionario As Int64
    Public Codigo_Usuario_Vendedor As Int64
    Public CodigoVendedorInternoConfigUsuario As Int64
    Public CodTkWs As String = "YOUR_WEBSERVICE_TOKEN"
    Public DescricaoLoginConectar As String
    '** Login do usuário que pediu a autorização de crédito por senha (vazio: o usuário logado)
    Public DescricaoLoginSolicitacaoSenha As String = ""
    '** O usuário aceitou o aviso da reforma tributária (TBL_USUARIOS)
    Public AceitarAvisoReformaTributaria As Boolean
    '** Hora da última conexão ao banco (login)
    Public Hr_Ultima_Conexao As Date
    Public Ds_Database_Log As String
    Public Ds_DatabaseName_Relatorio As String
    Public Ds_Empresa_Logada As String
    Public Ds_Endereco_WebService As String
    Public Ds_Filial_Logada As String
    Public Ds_Senha_Internet_Proxy As String
    Public Ds_Senha_Master As String
    Public Ds_Usuario_Internet_Proxy As String
    Public Ds_Usuario_Master As String
    Public Dt_Servidor_Login As String
    Public Local_Servidor As String
    Public Nr_Dias_Logar_Sistema As Integer
    Public PermissoesUsuario As Mivorio.Empresarial.Dominio.ObjetosDeValor.PermissaoUsuario
    '** Configuração da filial logada (Funcoes.ObterConfiguracoesFilial): casas decimais e validações de licença das entidades
    Public ConfiguracaoFilial As Mivorio.Empresarial.Dominio.ObjetosDeValor.ConfiguracaoFilial
    '** Identifica os arquivos temporários (DANFE, boletos em PDF) desta sessão do programa.
    Public Sessao_ID As String = Guid.NewGuid().ToString("N")
    Public SenhaUsuario As String
    Public StringConnAdoNetBancoLOG As String
    Public validarFiliaisPermitidas As Boolean

    '** Relatórios e impressão
    Public Ds_Filtro_Relatorio As String
    Public Ds_Formula_Relatorio As String
    Public Ds_Impressora_Padrao As String
    Public Ds_Impressora_Padrao_Cheque As String
    Public Ds_Origem_Boleto As String
    Public Ds_ServerName_Relatorio As String
    Public Imp_Destino As Byte
    Public Imp_Destino_Usuario As Byte
    Public Imp_Estilo As Byte
    Public Imp_Estilo_Usuario As Byte
    Public Nr_Copias_Danfe As Integer
    Public Nr_Zoom As String

    '** Configurações da empresa/filial e do usuário
    Public DataFinal As Date
    Public DataInicial As Date
    Public Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CP As String
    Public Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CR As String
    Public Ds_Dateformat As String
    Public Ds_Filial_Nao_Utiliza_PDV As String
    Public Ds_Motivo_Cancelamento As String
    Public Ds_Nome_Certificado As String
    Public Ds_OrderBy As String
    Public Ds_Origem_Nota_Devolucao As String
    Public Ds_Tabela As String
    Public Ds_Ultimo_Form_Pesq_Entidades As String
    Public Ds_View As String
    Public Grupo_Tributacao_ICMS_PR_ICMS_Destino As Double
    Public Grupo_Tributacao_ICMS_PR_ICMS_Remetente As Double
    Public Nr_Configuracao_Colunas_Pesquisas As Integer
    Public Nr_Conta_CTB_Adiantamento As Integer
    Public Nr_Conta_CTB_Adiantamento_Fornecedor As Integer
    Public Nr_Dias_Alterar As Integer
    Public Nr_Formato_Letras As Integer
    Public Nr_Indice_Calculo_Peso_Produto As Double
    Public Nr_Item_Endereco_Entrega_NF As Integer
    Public Nr_Metodo_Gerar_Obs_Lei_Transparencia As Integer
    Public Nr_Metodo_Gerar_Observacao_Imposto_Servico As Integer
    Public Nr_Metodo_Periodo_Contabil As Integer
    Public Nr_Minimo_Caracter_Pesquisas As Integer
    Public Nr_Padrao_Exibir_Cheques_Recebidos As Integer
    Public Nr_Padrao_Lei_Transparencia As Integer
    Public Nr_Padrao_Ordenacao_Estoque_Pesquisa_Materiais As Integer
    Public Nr_Permissao_Gerar_Markup As Integer
    Public Nr_Prefixo_Codigo_Barras As Integer
    Public Nr_Segundos_Servidor_Aplicacao As Integer
    Public Vl_Maximo_Avancar_Situacao_Orcamentos As Double
    Public Vl_Servicos_AVista_Orcamento As Double
    Public X_Altera_Orcamento_Vencido As Boolean
    Public X_Armazena_XML As String
    Public X_Atende_Perfil_Requisitos_PAFECF_Por_Estado As Boolean
    Public X_Atualizar_Conta_Contabil As Boolean
    Public X_Autorizou_Credito As Boolean
    Public X_Autorizou_Permissao As Boolean
    Public X_Bloquear_Desconto_Cabecalho_Item As Boolean
    Public X_Bloquear_Registros_Edicao As Boolean
    Public X_Bloquear_Visualizar_NF_Outros_Vendedores As Boolean
    Public X_Bloquear_Visualizar_Orcamentos_Outros_Vendedores As Boolean
    Public X_Bloquear_Visualizar_Pedidos_Outros_Vendedores As Boolean
    Public X_Conexao_Multipla As String
    Public X_Configura_Coluna_Pesquisa As Boolean
    Public X_Configurar_Impressao As Boolean
    Public X_Contabilizar As Boolean
    Public X_Controla_Impressao As Boolean
    Public X_Controlar_Estoque_Servicos As Boolean
    Public X_Controle_por_Almoxarifado As Integer
    Public X_Controle_por_Lote As Integer
    Public X_Criar_Conta_Contabil_Plano_Todas_Empresas As Boolean
    Public X_CRM As String
    Public X_Custos_Parcelas As Boolean
    Public X_Database_Log As Boolean
    Public X_DDA As String
    Public X_EDoc As Boolean
    Public X_Enviar_Email_NFe_Transportador As Boolean
    Public X_Envio_Coletivo_Boleto As Boolean
    Public X_Exibir_Adiantamentos_Todas_Filiais As Boolean
    Public X_Exibir_Compromissos_Pendentes As Boolean
    Public X_Exportar_Obs_Item_Orcamento As Boolean
    Public X_Exportar_Obs_Item_Pedido As Boolean
    Public X_Finalizar_Aplicacao As Boolean
    Public X_FullText As Boolean
    Public X_Gravar_Item_Orcamento_Pesquisa As Boolean
    Public X_Gravar_Item_Requisicao_Pesquisa As Boolean
    Public X_Gravar_Produto_Lote As Boolean
    Public X_Habilitar_Personalizacao_Menu As Boolean
    Public X_Metodo As Boolean
    Public X_Nfe_Licenca As String
    Public X_Nfse_Licenca As String
    Public X_Novo_Registro_Item As Boolean
    Public X_PAF_ECF As Boolean
    Public X_PDV As Boolean
    '** Zero como Long, para os contadores e o modo de abertura dos recordsets
    Public Const ZERO_LONG As Long = 0
    Public X_PdvStandalone_Licenca As String
    '** Quantidade de caixas PDV standalone que a licença permite (lida na seleção da empresa)
    Public QtdCaixasStandalone_Licenca As String
    Public X_Pedido_WEB As String
    Public X_Permissoes_Usuario_por_Filial As Boolean
    Public X_Permite_Alterar_Veiculos_Novos As Boolean
    Public X_Permite_Ativar_Notas_Tecnicas As Boolean
    Public X_Permite_Impressao_Danfe_Cancelado As Boolean
    Public X_Permitir_Alterar_Entidade_Saidas As Boolean
    Public X_Permitir_Baixar_Adto As Boolean
    Public X_Permitir_Configurar_Colunas As Boolean
    Public X_Permitir_Entidade_Duplicada As Boolean
    Public X_Permitir_Item_Duplicado As Boolean
    Public X_Permitir_Item_Duplicado_Entrada As Boolean
    Public X_Permitir_Reimpressao_Danfe As Boolean
    Public X_Permitir_Usuario_Desbloquear_Registro As Boolean
    Public X_Permitir_Usuario_Editar_Markupt As Boolean
    Public X_Permitir_Venda_Abaixo_Minimo_Condicoes_Especiais As Boolean
    Public X_Pesquisa_Cod_Identificacao_Vinculado As Boolean
    Public X_Ratear_Desconto_Produto_Promocao As Boolean
    Public X_Recepcao_NFE_Eventos As Boolean
    Public X_Regra_Pis_Cofins_CSLL As Boolean
    Public X_Saiu_Logoff As Boolean
    Public X_Solicitar_Senha_Internet_Proxy As Boolean
    Public X_Status_Situacao_Faturamento_Limite_Orcamento As Boolean
    Public X_Sugerir_Almoxarifado_Consulta_Estoque As Boolean
    Public X_Sugerir_Data_Atual As Boolean
    Public X_Usa_Atalho_Menu As Boolean
    Public X_Usa_Comissao_Meta As Boolean
    Public X_Usuario_Administrador As Boolean
    Public X_Usuario_Vendedor_Externo As Boolean
    Public X_Utiliza_Desconto_Quantidade As Boolean
    Public X_Utilizar_Valor_Promocao As Boolean
    Public X_Valida_Licenca_Policia_Federal As Boolean
    Public X_Validar_Clientes_Filial As Boolean
    Public X_Validar_Desconto_Marca As Boolean
    Public X_Validar_Entidades_Especificas_Material As Boolean
    Public X_Validar_Natureza_Saida_Grade_Tributaria As Boolean
    Public X_Validar_Pessoas_Autorizadas As Boolean
    Public X_Validar_Vendas_APrazo_Orcamento As Boolean
    Public X_Validar_Vendas_APrazo_Pedidos As Boolean
    Public X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF As Boolean
    Public X_Verificar_Pendencias_Financeiras_Grupo_Entidade As Boolean
    Public X_Visualiza_Produtos_Inativos As Boolean
    Public X_WebService As Boolean
    Public X_Zerar_Desconto_Item As Boolean
    Public xAutorizarAtivarInativarClienteFornecedor As Boolean
    Public xUtilizarTagsComprasGovernamentais As Boolean
    Public XValidaLicencaExercito As Boolean
    Public xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito As Boolean

    '** Texto procurado nos rótulos da tela (Ctrl+L), grupo DIFAL da NF-e da entidade, perfil
    '** PAF-ECF da UF e períodos contábeis fechados lidos no login
    Public txt_Search As String = ""
    Public Gera_Grupo_Difal_NFe As Boolean
    Public Perfil_Requisitos_PAFECF_Por_Estado As String = ""
    Public Lista_Fechamento_Periodo_Contabil As New List(Of Fechamento_Periodo_Contabil)

    '** Central de certificados (uso por empresa/filial, certificado para assinar) e configurações de orçamento
    Public CentralCertificadosServico As New Mivorio.Empresarial.Negocios.Certificado.CentralCertificadosServico()
    Public ConfiguracoesDoOrcamento As New OrcamentoConfiguracao()

End Module
