/*
 * Extends the base mapping of TBL_CONFIGURACOES_PADRAO_SISTEMA with more columns of the same row,
 * so one LinqToDB query returns the inherited fields and these together. Each property is bound to
 * its column by the Column attribute alone, so the property name plays no part in the SQL:
 * renaming a property leaves the table untouched but breaks callers that use the old name. Flags
 * are non-nullable bool and numeric settings plain int, so an instance built in code reads false
 * and zero until set.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Padroes
{
    /// <summary>
    /// The system's default settings (TBL_CONFIGURACOES_PADRAO_SISTEMA) with the flags the login loads into the
    /// program's globals and the entry screens read; the table's row as BD.Tabelas maps it, plus these columns.
    /// </summary>
    [Table("TBL_CONFIGURACOES_PADRAO_SISTEMA")]
    public class ConfiguracoesPadraoSistema : BD.Tabelas.ConfiguracoesPadraoSistema
    {
        [Column("X_USA_ATALHO_MENU")]
        public bool UsarAtalhoMenu { get; set; }

        /// <summary>
        /// A numeric code, not a flag; its values are read by the screens that use it and nothing
        /// here limits its range.
        /// </summary>
        [Column("NR_FORMATO_LETRAS")]
        public int FormatoLetras { get; set; }

        [Column("X_NOVO_REGISTRO_GRAVAR_DETALHAMENTO")]
        public bool NovoRegistroGravarDetalhamento { get; set; }

        /// <summary>A service's identification code may equal its detail's code.</summary>
        [Column("X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO")]
        public bool xPermitirCodIdentificacaoIgualDetalhamento { get; set; }

        [Column("X_PERMITIR_ITEM_DUPLICADO")]
        public bool PermitirItemDuplicado { get; set; }

        [Column("X_PERMITIR_ITEM_DUPLICADO_ENTRADAS")]
        public bool PermitirItemDuplicadoEntradas { get; set; }

        [Column("X_BLOQUEAR_DESCONTO_CABECALHO_ITEM")]
        public bool BloquearDescontoCabecalhoitem { get; set; }

        [Column("X_ZERAR_DECONTO_ITEM")]
        public bool ZerarDescontoItem { get; set; }

        [Column("X_EXIBIR_ADIANTAMENTO_TODAS_FILIAIS")]
        public bool ExibirAdiantamentoTodasFiliais { get; set; }

        [Column("X_UTILIZAR_DESCONTO_QUANTIDADE")]
        public bool UtilizarDescontoQuantidade { get; set; }

        [Column("X_BLOQUEAR_REGISTROS_EM_EDICAO")]
        public bool BloquearRegistrosEmEdicao { get; set; }

        [Column("X_PERMITIR_ENTIDADE_DUPLICADA")]
        public bool PermitirEntidadeDuplicada { get; set; }

        [Column("X_CONTROLAR_ESTOQUE_SERVICOS")]
        public bool ControlarEstoqueServicos { get; set; }

        [Column("X_PERMITIR_ALTERAR_CLIENTE_LANCAMENTOS_SAIDA")]
        public bool PermitirAlterarClienteLancamentosSaida { get; set; }

        [Column("X_ENVIAR_EMAIL_TRANSPORTADOR")]
        public bool EnviarEmailTransportador { get; set; }

        /// <summary>
        /// Property and column names differ here; only the attribute's string reaches the database.
        /// </summary>
        [Column("X_CONFIGURA_COLUNA_GRID_PESQUISA")]
        public bool ConfiguraColinaGridPesquisa { get; set; }

        [Column("X_CONTABILIZAR")]
        public bool Contabilizar { get; set; }

        /// <summary>
        /// Bound to X_ATUALIZAR_CONTA_CONTABIL_ATUALIZAR_ENTIDADE, a longer name than the property,
        /// so a search for the property name won't find the column in SQL.
        /// </summary>
        [Column("X_ATUALIZAR_CONTA_CONTABIL_ATUALIZAR_ENTIDADE")]
        public bool AtualizarContaContabil { get; set; }

        [Column("X_VALIDAR_DESCONTO_MARCA")]
        public bool ValidarDescontoMarca { get; set; }

        /// <summary>
        /// Three separate switches, for orders, quotes and sales notes; setting one leaves the
        /// others as they are.
        /// </summary>
        [Column("X_VENDEDOR_VISUALIZA_SOMENTE_PEDIDOS_PROPRIOS")]
        public bool VendedorVisualizaSomentePedidosProprios { get; set; }

        [Column("X_VENDEDOR_VISUALIZA_SOMENTE_ORCAMENTOS_PROPRIOS")]
        public bool VendedorVisualizaSomenteOrcamentosProprios { get; set; }

        [Column("X_VENDEDOR_VISUALIZA_SOMENTE_NOTA_VENDA_PROPRIOS")]
        public bool VendedorVisualizaSomenteNotaVendaProprios { get; set; }

        [Column("X_PERMISSAO_USUARIO_FILIAL")]
        public bool PermissaoUsuarioFilial { get; set; }

        /// <summary>
        /// A count held as int; nothing here rejects zero or a negative number, so any check on the
        /// number of copies is left to the code that prints.
        /// </summary>
        [Column("NR_COPIAS_GERAR_DANFE")]
        public int CopiasGerarDanfe { get; set; }

        /// <summary>
        /// A numeric option whose meaning lies with the reading screens, separate from the
        /// ConfiguraColinaGridPesquisa flag.
        /// </summary>
        [Column("NR_PADRAO_CONFIGURACAO_COLUNAS_PESQUISAS")]
        public int ConfigurarColunaPesquisa { get; set; }

        [Column("X_VALIDAR_NATUREZA_SAIDA_GRADE_TRIBUTARIA")]
        public bool ValidarNaturezaSaidaGradeTributaria { get; set; }

        [Column("NR_PADRAO_ORDENACAO_ESTOQUE_PESQUISA_MATERIAIS")]
        public int PadraoOrdernacaoEstoquePesquisaMateriais { get; set; }

        [Column("X_CRIAR_CONTA_CONTABIL_PLANO_TODAS_EMPRESAS")]
        public bool CriarContaContabilPlanoTodasEmpresas { get; set; }

        [Column("X_VALIDAR_ENTIDADES_ESPECIFICAS_MATERIAL")]
        public bool ValidarEntidadesEspecificasMateriais { get; set; }

        /// <summary>
        /// One switch for the PF limit and one for the army limit, each checked before its own due
        /// date.
        /// </summary>
        [Column("X_VERIFICAR_LIMITE_PRODUTO_PF_ANTES_DT_VENCIMENTO_PF")]
        public bool VerificarLimiteProdutoPfAntesDtVencimentoPf { get; set; }

        [Column("X_VERIFICAR_LIMITE_PRODUTO_EXERCITO_ANTES_DT_VENCIMENTO_EXERCITO")]
        public bool VerificarLimiteProdutoExercitoAntesDtVencimentoExercito { get; set; }

        [Column("X_VALIDAR_PESSOAS_AUTORIZADAS")]
        public bool ValidarPessoasAutorizadas { get; set; }

        [Column("X_PERMITE_ALTERAR_VEICULOS_NOVOS")]
        public bool PermitirAlterarVeiculosNovos { get; set; }

        /// <summary>
        /// An int option; an instance built in code without this column set holds zero.
        /// </summary>
        [Column("NR_METODO_PERIODO_CONTABIL")]
        public int MetodoPeriodoContabil { get; set; }

        [Column("X_SUGERIR_ALMOXARIFADO_CONSULTA_ESTOQUE")]
        public bool SugerirAlmoxarifadoConsultaEstique { get; set; }

        [Column("X_UTILIZA_TAGS_COMPRAS_GOVERNAMENTAIS")]
        public bool UtilizaTagsComprasGovernamentais { get; set; }

        /// <summary>
        /// Last of the added columns; a new setting needs its own property here with a Column
        /// attribute naming the table's column, or LinqToDB won't read it.
        /// </summary>
        [Column("X_UNIDADE_PRODUTIVA_OBRIGATORIA")]
        public bool UnidadeProdutivaObrigatoria { get; set; }
    }
}
