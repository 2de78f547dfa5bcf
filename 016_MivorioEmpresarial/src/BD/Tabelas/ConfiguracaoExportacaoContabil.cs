/*
 * Maps the accounting export settings of a company. The key is the company code itself, so a
 * company reads at most one row.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Accounting export settings of a company (TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB).</summary>
    [Table("TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB")]
    public partial class ConfiguracaoExportacaoContabil
    {
        /// <summary>
        /// Named Codigo, but it holds CD_EMPRESA, the company's code, not a separate settings code.
        /// </summary>
        [Column("CD_EMPRESA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_MOTIVO_INVENTARIO")]
        public int CodigoMotivoInventario { get; set; }

        [Column("NR_EXPORTAR_NFSE_VALOR_TOTAL")]
        public int ExportarNfseValorTotal { get; set; }

        [Column("X_WEB_SERVICE_ENTRADA_DESCONTA_FUNRURAL")]
        public bool WebServiceEntradaDescontaFunrural { get; set; }
    }
}
