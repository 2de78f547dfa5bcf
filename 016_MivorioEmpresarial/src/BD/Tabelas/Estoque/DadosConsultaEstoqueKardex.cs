using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque
{
    /// <summary>Stock of an integrated product (CodigoMaterial: its id in the sales-force service), and the quantity in pending orders.</summary>
    public class DadosConsultaEstoqueKardex
    {
        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("NR_ESTOQUE")]
        public decimal NumeroEstoque { get; set; }

        [Column("NR_QUANTIDADE_PEDIDOS")]
        public decimal NumeroQuantidadePedidos { get; set; }
    }
}
