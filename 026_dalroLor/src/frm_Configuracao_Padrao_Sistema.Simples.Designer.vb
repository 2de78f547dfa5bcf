' The layout of frm_Configuracao_Padrao_Sistema, whose designer is not in the files: Designer_Simples builds it from the declared controls.
Partial Class frm_Configuracao_Padrao_Sistema

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Montar_Tela(Me, "Configurações Padrão do Sistema")
        ' The items the code selects by position.
        Itens_Combo({"Não", "Sim"}, cmb_Personaliza_Atalhos_Menu, cmb_Identificacao_Material_OBS,
            cmb_Pequisa_Codigo_Identificacao_Vinculado, cmb_Novo_Registro_Item, cmb_Permitir_Item_Duplicado,
            cmb_Permitir_Mesmo_Codigo_Barras, cmb_Exibir_Estoque_Pesquisa_Materiais, cmb_Exibir_Todos_Produtos_Promocao,
            cmb_Bloquear_Desconto, cmb_Permitir_Mesmo_Codigo_Identificacao, cmb_Zerar_Desconto_Item,
            cmb_Recalcular_Custo_Contagem_Estoque, cmb_Exibir_Conta_Dependente_Pesquisa_CTB,
            cmb_Lote_Consumo_Igual_Lote_Produzido_OP, cmb_Permitir_Item_Duplicado_Entradas, cmb_Digitar_NrQuantidade_Conferencia,
            cmb_Obrigatorio_Informa_Classificacao_Cliente, cmb_Contabiliza_Titulo_Outra_Filial,
            cmb_Exibir_Adiantamento_Todas_Filiais, cmb_Conta_Corrente_Obrigatorio_Rel_Financeiro,
            cmb_Cod_Identificacao_Igual_CodBarras_Duplicado, cmb_Cod_Identificacao_Duplicado, cmb_Habilitar_Desconto_Quantidade,
            cmb_Bloquear_Registro_Edicao, cmb_Permitir_CNPJ_Duplicado, cmb_Controlar_Estoque_Servicos,
            cmb_Permitir_Alterar_Entidade_Saidas, cmb_Enviar_Email_NFe_Transportador,
            cmb_Atualiza_Tabela_Preco_Valor_Venda_Produto, cmb_Contabilizar_Lancamentos, cmb_Atualizar_Conta_Contabil_Entidade,
            cmb_Validar_Desconto_Marca, cmb_Visualizar_Pedidos_Outros_Vendedores, cmb_Visualizar_NF_Outros_Vendedores,
            cmb_Exibir_Produto_Inativo_Consulta_Estoque, cmb_Visualizar_Orcamentos_Outros_Vendedores, cmb_Atualizar_OBS_Serie_Item,
            cmb_Obrigatorio_Informa_Grupo_Cliente, cmb_Permissoes_Usuario_Filial, cmb_Imprimir_Boleto_Gerar_Danfe,
            cmb_Gravar_Codigo_Vendedor_Externo_Cadastro_do_Novo_Cliente, cmb_Validar_Cliente_Filial, cmb_EnviarNFAutomatico,
            cmb_Gravar_Serie_ao_Digitar, cmb_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente,
            cmb_Obrigatorio_Informar_Email_Cadastro_Cliente, cmb_Validar_Natureza_Saida_Grade_Tributaria,
            cmb_GerarContaCTB_TodasEmpresas, cmb_Validar_Entidades_Especificas_Material,
            cmb_Verifica_Limite_Produto_PF_Antes_Data_Vencimento_PF, cmb_Validar_Pessoas_Autorizadas,
            cmb_Permite_Alterar_Detalhamento_Veiculos_Novos, cmb_Sugerir_Almoxarifado_Consulta_Estoque,
            cmb_Obrigatorio_Desdobrar_Custo, cmb_Gerar_Codigo_Barras_Produtos_Novos, cmb_Bloquear_Lcto_Dias_UltimaVenda,
            cmb_EnviarNome_Fantasia_Email_Nota_Fiscal, cmb_Informar_Motivo_Alteracao_Preco_Venda, cmb_Options_SQLServer,
            cmb_BackupAutomatico, cmb_AjustarIdentity, cmb_RebuildIndices, cmb_Bloquear_Vendas_Prazo,
            cmbCodigoInternoImportacaoXML, cmbInformarContaGerencial, cmbLocalizaNaturezaAutomatica,
            cmbContabilizaTranferenciaFilialContas, cbxAtualizarValoresMoedasContratos, cbxAtualizarCotacaoAutomaticaMoeda,
            cmbMostrarCopias, cmbUnidadeProdutivaObrigatoria, cmbMovimentarEstoqueImportarNfce,
            cmbAbrirDesdobramentoCustoImportacaoXml, cmbUtilizaReforma, cmbVerificaLimteProdutoExercitoAntesDataVencimentoExercito,
            cmbRatearDescontoProdutoPromocao)
    End Sub

End Class
