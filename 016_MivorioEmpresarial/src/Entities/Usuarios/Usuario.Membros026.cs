using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Usuarios
{
    /// <summary>The user's rights 026's screens read (its own SQL on TBL_USUARIOS).</summary>
    public partial class Usuario
    {
        [Column("X_ALTERA_VALOR_FATURAMENTO")]
        public bool AlteraValorFaturamento { get; set; }

        [Column("X_PERMITE_ALTERAR_VENDEDOR")]
        public bool PermiteAlterarUsuario { get; set; }

        [Column("X_PERMITIR_DESCONTO_ITEM")]
        public bool PermitirDescontoItem { get; set; }

        [Column("X_COMISSAO_ORCAMENTO")]
        public bool ComissaoOrcamento { get; set; }



        [Column("X_EXIBIR_MARGEM_ORCAMENTOS")]
        public bool ExibirMargemOrcamentos { get; set; }

        [Column("X_PERMITE_ALTERAR_JUROS_MULTA")]
        public bool PermiteAlterarJurosMulta { get; set; }

        [Column("X_PERMITE_VISUALIZAR_LANCAMENTOS_OUTROS_USUARIOS")]
        public bool VisualizarLancamentosFinanceirosOutrosUsuarios { get; set; }

        [Column("X_CONTROLA_IMPRESSAO_REQUISICAO")]
        public bool xControlaImpressaoRequisicao { get; set; }

        [Column("X_CONTROLA_REIMPRESSAO_REQUISICAO")]
        public bool xControlaReimpressaoRequisicao { get; set; }

        /// <summary>The user must check the products of a sales note before it is issued.</summary>
        [Column("X_OBRIGAR_CONFERIR_PRODUTOS")]
        public bool ObrigarConferirProdutos { get; set; }

        /// <summary>The user may finalize a purchase (incoming note).</summary>
        [Column("X_FINALIZAR_COMPRA")]
        public bool FinalizarCompra { get; set; }

        /// <summary>The user has seen the NFS-e transmission options notice, shown once.</summary>
        [Column("X_AVISO_NFSE")]
        public bool AvisoNfse { get; set; }

        /// <summary>The bank/cash account a cash supply (opening the till) is taken from, with its description.</summary>
        [Column("CD_CONTA_CORRENTE_SUPRIMENTO")]
        public int? ContaSuprimento { get; set; }

        [NotColumn]
        public string ContaSuprimentoDescricao { get; set; }

        /// <summary>The history code of a cash supply's transfer, with its description.</summary>
        [Column("CD_HISTORICO_SUPRIMENTO")]
        public int? CodigoHistoricoSuprimento { get; set; }

        [NotColumn]
        public string HistoricoSuprimento { get; set; }
    }
}
