/*
 * Records a promotion sent to the sales-force service, per company and branch. It holds the
 * service's ids for the product and the promotion, the local promotion row it came from, a
 * deletion flag and the integration date.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>Promotion sent to the sales-force service (TBL_MATERIAIS_PROMOCAO_INTEGRACOES_API).</summary>
    [Table("TBL_MATERIAIS_PROMOCAO_INTEGRACOES_API")]
    public class MaterialPromocaoApi
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// The service ids are long, while the local codes are int.
        /// </summary>
        [Column("CD_MATERIAL_API")]
        public long CodigoMaterialApi { get; set; }

        [Column("CD_PROMOCAO_API")]
        public long CodigoPromocaoApi { get; set; }

        [Column("CD_ID_MATERIAIS_PROMOCAO")]
        public int CodigoIdMateriaisPromocao { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
