/*
 * Contract for an audit record: the table that changed, when, by which user, and the key, old and
 * new values as strings.
 */
using System;

namespace Tecnologia.Domain.Entities
{
    public interface IAudit
    {
        DateTime DateTime { get; set; }

        string KeyValues { get; set; }

        string NewValues { get; set; }

        string OldValues { get; set; }

        string TableName { get; set; }

        long UserId { get; set; }

        string UserName { get; set; }
    }
}
