/*
 * Maps a customer group by its code and description, with a web-order integration flag and the
 * last update date.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Cadastro
{
    /// <summary>Customer group (TBL_ENTIDADES_GRUPO).</summary>
    [Table("TBL_ENTIDADES_GRUPO")]
    public class EntidadeGrupo
    {
        [Column("CD_GRUPO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_GRUPO")]
        public string Descricao { get; set; }

        [Column("X_INTEGRACAO_PEDIDO_WEB")]
        public bool IntegracaoPedidoWeb { get; set; }

        /// <summary>
        /// Nullable, so a group may have no recorded update date.
        /// </summary>
        [Column("DT_ATUALIZACAO")]
        public DateTime? DataAtualizacao { get; set; }
    }
}
