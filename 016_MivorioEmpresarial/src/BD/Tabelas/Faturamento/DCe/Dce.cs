using LinqToDB.Mapping;
using Mivorio.Empresarial.Utilitarios.Enums.Faturamento;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.DCe
{
    /// <summary>
    /// A goods declaration for transport (DC-e) of the company (TBL_DCE): its access key, the protocol the tax
    /// authority returned and its status (authorised, finished or cancelled, as frm_DCe writes it).
    /// </summary>
    [Table("TBL_DCE")]
    public class Dce
    {
        [Column("CD_LANCAMENTO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("NR_CHAVE_DCE")]
        public string NumeroChaveDce { get; set; }

        [Column("NR_PROTOCOLO_DCE")]
        public string NumeroProtocoloDce { get; set; }

        [Column("CD_STATUS")]
        public EStatusLancamento Status { get; set; }
    }
}
