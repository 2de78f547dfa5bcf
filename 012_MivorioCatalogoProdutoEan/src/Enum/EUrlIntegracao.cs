/*
 * Names the API routes; each Description holds the relative resource path.
 */
using System;
using System.ComponentModel;

namespace Mivorio.CatalogoProdutoEan.Enum
{
    public enum EUrlIntegracao
    {
        [Description("Produto")]
        GetProduct
    }
}
