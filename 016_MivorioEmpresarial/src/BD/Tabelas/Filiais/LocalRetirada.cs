using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Filiais
{
    /// <summary>
    /// A branch's pickup location (TBL_FILIAIS_LOCAL_RETIRADA), keyed by branch and item; the columns are the
    /// ones 026's own search SQL names (FuncoesGenericasLocalRetirada).
    /// </summary>
    [Table("TBL_FILIAIS_LOCAL_RETIRADA")]
    public class LocalRetirada
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("DS_ENDERECO_RETIRADA")]
        public string EnderecoRetirada { get; set; }
    }
}
