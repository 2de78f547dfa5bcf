using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Compras
{
    /// <summary>Purchase settings of a branch (TBL_CONFIGURACOES_COMPRAS), the columns the import and purchase screens read.</summary>
    [Table("TBL_CONFIGURACOES_COMPRAS")]
    public class ConfiguracoesCompras
    {
        [Column("CD_EMPRESA"), PrimaryKey(1)]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL"), PrimaryKey(2)]
        public int CodigoFilial { get; set; }

        /// <summary>Withheld taxes are deducted from the instalments as the payment method says.</summary>
        [Column("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO")]
        public bool DescontarRetidoConformeConfiguracaoFormaPagamento { get; set; }

        [Column("X_GERAR_OBSERVACOES_AUTOMATICAS_SOLICITACAO_COMPRA")]
        public bool GerarObsercacoesAutomaticasSolicitacaCompra { get; set; }

        /// <summary>Client id of the import-declaration (DUIMP) API.</summary>
        [Column("DS_CHAVE_CLIENT_ID")]
        public string DescricaoChaveClientId { get; set; }

        [Column("DS_SENHA_CLIENT_SECRET")]
        public string DescricaoSenhaClientSecret { get; set; }
    }
}
