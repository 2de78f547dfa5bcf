using System;
using System.Collections.Generic;
using Mivorio.Empresarial.Entities.Faturamento.Pedidos;
using Mivorio.Mapper.Enumeradores;

namespace Mivorio.Mapper
{
    /// <summary>Writes the SQL statements the forms run over the tables of <see cref="Enumeradores"/>.</summary>
    public class GeradorSql
    {
        /// <summary>
        /// The item tables whose CD_ITEM is numbered inside their parent: the item type, its table, the column that
        /// holds the parent's code and the column that groups the items inside the parent.
        /// </summary>
        private static readonly Dictionary<Type, string[]> TabelasItens = new Dictionary<Type, string[]>
        {
            {
                typeof(PedidoComissao),
                new[]
                {
                    nameof(TBL_PEDIDOS_SERVICOS_COMISSOES),
                    nameof(TBL_PEDIDOS_SERVICOS_COMISSOES.CD_PEDIDO),
                    nameof(TBL_PEDIDOS_SERVICOS_COMISSOES.CD_ITEM_PEDIDO)
                }
            }
        };

        private readonly TipoBanco _tipoBanco;

        public GeradorSql(TipoBanco tipoBanco)
        {
            _tipoBanco = tipoBanco;
        }

        /// <summary>
        /// The statement that numbers again, from 1 and in their present order, the items of <typeparamref name="TItem"/>
        /// that belong to <paramref name="pai"/> (read by its Codigo), so no gap is left after an item was deleted.
        /// </summary>
        public string GerarSqlOrdenacaoItens<TPai, TItem>(TPai pai)
        {
            if (!TabelasItens.TryGetValue(typeof(TItem), out var tabela))
                throw new NotSupportedException($"{typeof(TItem).Name} não tem tabela de itens mapeada.");

            var codigoPai = Convert.ToInt32(typeof(TPai).GetProperty("Codigo").GetValue(pai));

            switch (_tipoBanco)
            {
                case TipoBanco.SqlServer:
                    return $"WITH ITENS AS (SELECT CD_ITEM, ROW_NUMBER() OVER (PARTITION BY {tabela[2]} ORDER BY CD_ITEM) AS NR_ORDEM " +
                           $"FROM {tabela[0]} WHERE {tabela[1]} = {codigoPai}) " +
                           "UPDATE ITENS SET CD_ITEM = NR_ORDEM";
                default:
                    throw new NotSupportedException(_tipoBanco.ToString());
            }
        }
    }
}
