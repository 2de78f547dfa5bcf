/*
 * Maps TBL_MATERIAIS_ICMS_ST_INTEGRACOES_API, recording that an item's ICMS-ST setting for one
 * state, NCM and classification went to the sales-force service, with the service's code for it
 * and the integration time.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>ICMS-ST setting sent to the sales-force service (TBL_MATERIAIS_ICMS_ST_INTEGRACOES_API).</summary>
    [Table("TBL_MATERIAIS_ICMS_ST_INTEGRACOES_API")]
    public class MaterialIcmsStIntegracaoApi
    {
        /// <summary>
        /// Identity: the database numbers it and inserts leave it out.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CoigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// State, NCM and classification use the same columns DadosIcmsStMercosMobile reads.
        /// </summary>
        [Column("DS_ESTADO")]
        public string DescricaoEstado { get; set; }

        [Column("CD_NCM")]
        public string CodigoNcm { get; set; }

        [Column("DS_CLASSIFICACAO")]
        public string DescricaoClassificacao { get; set; }

        [Column("CD_ICMS_ST_INTEGRACAO_MERCOS")]
        public long CodigoIcmsStIntegracaoMercos { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
