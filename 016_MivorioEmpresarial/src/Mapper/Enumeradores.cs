namespace Mivorio.Mapper.Enumeradores
{
    // One enum per table: its name is the table's name and its members are the table's columns, so the
    // callers write table and column names through NameOf/nameof.

    /// <summary>The entities (clients, suppliers, salespeople...).</summary>
    public enum TBL_ENTIDADES
    {
        CD_ENTIDADE,
        DS_ENTIDADE,
        X_VENDEDOR
    }

    /// <summary>The materials and services.</summary>
    public enum TBL_MATERIAIS
    {
        CD_MATERIAL,
        DS_MATERIAL
    }

    /// <summary>The salespeople's commission shares of an order's service items.</summary>
    public enum TBL_PEDIDOS_SERVICOS_COMISSOES
    {
        CD_PEDIDO_COMISSAO,
        CD_PEDIDO,
        CD_ITEM_PEDIDO,
        CD_ITEM,
        CD_VENDEDOR,
        PR_COMISSAO,
        DS_OBSERVACAO
    }
}
