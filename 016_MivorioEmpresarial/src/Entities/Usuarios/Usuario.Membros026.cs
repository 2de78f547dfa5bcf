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
    }
}
