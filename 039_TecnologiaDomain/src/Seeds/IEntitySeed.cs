/*
 * Supplies the list of seed rows for a single entity class.
 */
using System.Collections.Generic;

namespace Tecnologia.Domain.Seeds
{
    public interface IEntitySeed<TEntity> where TEntity : class
    {
        IEnumerable<TEntity> GetList();
    }
}
