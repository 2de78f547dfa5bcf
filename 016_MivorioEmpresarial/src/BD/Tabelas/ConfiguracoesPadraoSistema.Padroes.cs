using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The defaults the quotation and XML-import screens read (frm_Configuracao_Padrao_Sistema writes them).</summary>
    public partial class ConfiguracoesPadraoSistema
    {
        [Column("X_RATEAR_DESCONTO_PRODUTO_PROMOCAO")]
        public bool RatearDescontoProdutoPromocao { get; set; }

        [Column("X_ABRIR_DESDOBRAMENTO_CUSTO_IMPORTACAO_XML")]
        public bool AbrirDesdobramentoCustoImportacaoXml { get; set; }
    }
}
