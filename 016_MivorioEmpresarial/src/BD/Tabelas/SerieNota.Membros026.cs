/*
 * Adds the company, branch, active flag, series text and sales note name columns to SerieNota; as
 * a part of that partial class, these members share the TBL_EMPRESAS_FILIAIS_SERIE_NOTAS mapping
 * and CD_SERIE key declared in SerieNota.cs.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The series' columns 026's screens read (its own SQL on TBL_EMPRESAS_FILIAIS_SERIE_NOTAS).</summary>
    public partial class SerieNota
    {
        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("X_ATIVO")]
        public bool Ativo { get; set; }

        [Column("DS_SERIE")]
        public string Serie { get; set; }

        [Column("DS_NOME_NOTA_VENDAS")]
        public string DescricaoNomeNotaVendas { get; set; }
    }
}
