using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Pdv
{
    /// <summary>A branch's PDV settings (TBL_PDV_CONFIGURACOES): how many digits of a scale barcode hold the material code.</summary>
    [Table("TBL_PDV_CONFIGURACOES")]
    public class PdvConfiguracao
    {
        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("NR_DIGITOS_CODBARRA_BALANCA")]
        public int NumeroDigitosCodbarraBalanca { get; set; }
    }
}
