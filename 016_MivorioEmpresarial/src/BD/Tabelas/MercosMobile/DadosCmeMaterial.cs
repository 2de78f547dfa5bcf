using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Default operation natures (CME) inside (DUF) and outside (FUF) the branch's state.</summary>
    public class DadosCmeMaterial
    {
        [Column("CD_CME_DUF")]
        public int? CodigoCmeDuf { get; set; }

        [Column("DS_CME_DUF")]
        public string DescricaoCmeDuf { get; set; }

        [Column("CD_CME_FUF")]
        public int? CodigoCmeFuf { get; set; }

        [Column("DS_CME_FUF")]
        public string DescricaoCmeFuf { get; set; }
    }
}
