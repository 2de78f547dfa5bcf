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

        /// <summary>The settings row's code, which the attendant groups' permissions refer to.</summary>
        [Column("CD_CONFIGURACAO")]
        public int CodigoConfiguracao { get; set; }

        /// <summary>A quotation item starts with a zero unit value instead of the last one.</summary>
        [Column("X_VALOR_UNITARIO_ZERADO")]
        public bool ValorUnitarioZerado { get; set; }

        [Column("X_PERMITE_IMPORTAR_XML_DIFERENTE_FILIAL")]
        public bool BoolPermiteImportarXmlDiferenteFilial { get; set; }

        /// <summary>The purchase order's items may be imported from a CSV file.</summary>
        [Column("X_IMPORTAR_ITENS_ARQUIVO_CSV")]
        public bool ImportarItensArquivoCsv { get; set; }
    }
}
