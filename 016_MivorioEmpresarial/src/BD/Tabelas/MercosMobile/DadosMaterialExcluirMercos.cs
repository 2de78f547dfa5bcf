using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Product sent to the sales-force service that is no longer active or integrated.</summary>
    public class DadosMaterialExcluirMercos
    {
        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_DESCRICAO")]
        public string NomeProduto { get; set; }
    }
}
