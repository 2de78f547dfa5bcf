using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>
    /// A sales invoice as its e-mail texts name it (SEL_NOTAS_FATURAMENTO): each member fills the placeholder
    /// of its column in the configured subject and message ([NR_DOCUMENTO], [NR_SERIE], [DT_EMISSAO] ...).
    /// </summary>
    [Table("SEL_NOTAS_FATURAMENTO")]
    public class DadosNotasFaturamento
    {
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("NR_DOCUMENTO")]
        public long? NumeroDocumento { get; set; }

        [Column("NR_SERIE_DANFE")]
        public string NumeroSerieDanfe { get; set; }

        [Column("DT_EMISSAO")]
        public DateTime Emissao { get; set; }

        [Column("VL_TOTAL")]
        public decimal Total { get; set; }

        [Column("DS_CLIENTE")]
        public string Cliente { get; set; }

        [Column("NR_CPFCNPJ_CLIENTE")]
        public string CPFCNPJCliente { get; set; }

        [Column("DS_FILIAL")]
        public string Filial { get; set; }

        [Column("NR_CPFCNPJ_FILIAL")]
        public string CPFCNPJFilial { get; set; }

        [Column("NR_TELEFONE_FILIAL")]
        public string TelefoneFilial { get; set; }

        [Column("DS_OBS")]
        public string Observacao { get; set; }
    }
}
