/*
 * Maps the user row of TBL_USUARIOS that is loaded at login through LinqToDB. It holds the
 * identity, password, group, entity and account links, plus the flags and numbers that gate what
 * the screens allow and how they print and search. The class is partial, so its mapping is the
 * union of its parts' members, and any property added without NotColumn is treated as a column of
 * this table.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Usuarios
{
    /// <summary>
    /// A system user with the settings the program loads at login (TBL_USUARIOS; the column names are
    /// those of 026's own SQL on TBL_USUARIOS and SEL_USUARIOS_PESQUISA_SIMPLIFICADA). DS_SENHA holds the
    /// password ciphered with CriptografiaServico.Cifra.
    /// </summary>
    [Table("TBL_USUARIOS")]
    public partial class Usuario
    {
        /// <summary>
        /// PrimaryKey makes this the column that updates and deletes match on. Identity makes
        /// LinqToDB leave it out of inserts, so the database assigns it.
        /// </summary>
        [Column("CD_CODUSUARIO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("DS_LOGIN")]
        public string Login { get; set; }

        [Column("DS_SENHA")]
        public string Senha { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        /// <summary>
        /// Shares the CD_GRUPO name with PermissoesGrupoUsuario.CodigoGrupo. It is nullable, so a
        /// user may have no group.
        /// </summary>
        [Column("CD_GRUPO")]
        public int? CodigoGrupo { get; set; }

        /// <summary>
        /// Nullable, so the user need not be tied to an entity or, below, to an account.
        /// </summary>
        [Column("CD_ENTIDADE")]
        public int? CodigoEntidade { get; set; }

        [Column("CD_CONTA_CORRENTE")]
        public int? CodigoContaCorrente { get; set; }

        [Column("X_ADMINISTRADOR")]
        public bool Administrador { get; set; }

        [Column("X_VENDEDOR")]
        public bool Vendedor { get; set; }

        [Column("X_CONTROLA_IMPRESSAO_NOTA_FISCAL")]
        public bool ControlarImpressaoNotaFiscal { get; set; }

        [Column("DS_IMPRESSORA_PADRAO_DANFE")]
        public string ImpressoraPadraoDanfe { get; set; }

        [Column("X_PERMITIR_REIMPRIMIR_NOTA_FISCAL")]
        public bool PermitirReimprimirNotaFiscal { get; set; }

        [Column("X_PERMITIR_BAIXAR_ADIANTAMENTO_ENTIDADE")]
        public bool PermitirBaixarAdiantamentoEntidade { get; set; }

        [Column("X_PERMITIR_CONFIGURAR_COLUNAS")]
        public bool PermitirConfiguirarColunas { get; set; }

        /// <summary>
        /// A day count, not a flag. It is a plain int, so unlike DiasLogarSistema it has no empty
        /// value here.
        /// </summary>
        [Column("NR_DIAS_ALTERAR_LANCAMENTOS")]
        public int DiasAlterarLancamentos { get; set; }

        /// <summary>
        /// The printing style and destination are stored as numbers, and no enum here names their
        /// values.
        /// </summary>
        [Column("NR_ESTILO_IMPRESSAO")]
        public int EstiloImpressao { get; set; }

        [Column("NR_DESTINO_IMPRESSAO")]
        public int NumeroDestinoImpressao { get; set; }

        [Column("X_EXIBIR_CONFIGURAR_IMPRESSAO")]
        public bool ExibirConfigurarImpressao { get; set; }

        [Column("X_PERMITIR_SELECIONAR_PROMOCAO")]
        public bool PermitirSelecionarPromocao { get; set; }

        [Column("NR_MINIMO_CARACTER_PESQUISAS")]
        public int MinimoCaracterPesqusias { get; set; }

        [Column("X_PERMITIR_DESBLOQUEAR_REGISTRO")]
        public bool PermitirDesbloquearRegistro { get; set; }

        [Column("X_PERMITIR_EDITAR_VALOR_MARKUP_CALCULADO")]
        public bool PermitirEditarValorMarkupCalculado { get; set; }

        [Column("X_SUGERIR_DATA_ATUAL_LOGIN")]
        public bool SugerirDataAtualLogin { get; set; }

        [Column("X_ALTERA_ORCAMENTO_VENCIDO")]
        public bool AlterarOrcamentoVencido { get; set; }

        [Column("X_PERMITIR_VALOR_ABAIXO_MINIMO_CONDICOES_ESPECIAIS")]
        public bool PermitirValorAbaixoMinimoCondicoesEspeciais { get; set; }

        [Column("X_VISUALIZA_PRODUTO_INATIVOS")]
        public bool VisualizarProdutosInativos { get; set; }

        [Column("X_EDOC")]
        public bool Edoc { get; set; }

        [Column("X_EXIBIR_COMPROMISSOS_PENDENTE")]
        public bool ExibirCompromissosPendentes { get; set; }

        /// <summary>
        /// A monetary ceiling held as a decimal, not a yes/no flag.
        /// </summary>
        [Column("VL_MAXIMO_AVANCAR_SITUACAO_ORCAMENTOS")]
        public decimal ValorMaximoAvancarSituacaoOrcamentos { get; set; }

        /// <summary>
        /// Holds a number (an NR_ column), not a yes/no flag, despite its Permitir name.
        /// </summary>
        [Column("NR_PERMISSAO_GERAR_MARKUP")]
        public int PermitirGerarMarkup { get; set; }

        [Column("X_SOLICITAR_SENHA_INTERNET_PROXY")]
        public bool SolicitarSenhaInternetProxy { get; set; }

        [Column("X_AUTORIZA_ATIVAR_INATIVAR_CLIENTE")]
        public bool AutorizaAtivarInativarCliente { get; set; }

        [Column("X_PERMITE_IMPRIMIR_DANFE_CANCELADA")]
        public bool PermitirImprimirDanfeCancelada { get; set; }

        /// <summary>
        /// Nullable, unlike the other NR_ counts in this class, so the column may be empty.
        /// </summary>
        [Column("NR_DIAS_LOGAR_SISTEMA")]
        public int? DiasLogarSistema { get; set; }

        /// <summary>The user accepted the tax-reform notice (no column name in the code; named after X_VISUALIZOU_AVISO_STONE).</summary>
        [Column("X_ACEITAR_AVISO_REFORMA_TRIBUTARIA")]
        public bool AceitarAvisoReformaTributaria { get; set; }
    }
}
