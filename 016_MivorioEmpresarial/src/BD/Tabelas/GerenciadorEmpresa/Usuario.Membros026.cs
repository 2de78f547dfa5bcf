using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
{
    /// <summary>The user's purchase-order limit 026's credit authorisation reads (TBL_USUARIOS.VL_ORDEM_COMPRA).</summary>
    public partial class Usuario
    {
        [Column("VL_ORDEM_COMPRA")]
        public decimal? ValorOrdemCompra { get; set; }

        /// <summary>Whether the user sees other employees' cash entries (the mapped X_PERMITE_VISUALIZAR_LANCAMENTOS_OUTROS_USUARIOS).</summary>
        [NotColumn]
        public bool VisualizarLancamentosOutrosFuncionarios => VisualizarLancamentosFinanceirosOutrosUsuarios;

        /// <summary>The user's employee entity (the mapped CD_ENTIDADE).</summary>
        [NotColumn]
        public int? CodigoEntidadeFuncionario => CodigoEntidade;

        // The members below are not mapped: the shared test schemas of TBL_USUARIOS (016, 034, Design) lack their columns.
        // TBL_USUARIOS has DS_EMAIL and DS_EMAIL_SENHA (026's quotation screens read them as the sender and its password);
        // a repository that needs them fills them by SQL.

        /// <summary>The user's e-mail address (TBL_USUARIOS.DS_EMAIL; not mapped, see above).</summary>
        [NotColumn]
        public string Email { get; set; }

        /// <summary>The password of the user's e-mail account (TBL_USUARIOS.DS_EMAIL_SENHA; not mapped, see above).</summary>
        [NotColumn]
        public string SenhaSmtp { get; set; }

        /// <summary>The SMTP login of the user's account: the address itself.</summary>
        [NotColumn]
        public string UsuarioSmtp => Email;

        /// <summary>The e-mail configuration (TBL_CONFIGURACOES_EMAIL) the user sends with; column unknown, not mapped.</summary>
        [NotColumn]
        public int? CodigoConfiguracaoEmail { get; set; }

        /// <summary>Whether the user may run the markup of an entry note's items at once; column unknown, not mapped (False).</summary>
        [NotColumn]
        public bool AutorizaMarkupEmMassa { get; set; }
    }
}
