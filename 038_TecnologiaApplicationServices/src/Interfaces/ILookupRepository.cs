using System;
using System.Linq;

namespace Tecnologia.Application.Interfaces
{
    /// <summary>
    /// Gives the query over the entities of a type known only at run time, handed to LookupService by the host.
    /// </summary>
    public interface ILookupRepository
    {
        IQueryable GetGenericQueriable(Type entityType);
    }
}
