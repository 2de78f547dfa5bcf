using DevExtreme.AspNet.Data;

namespace Tecnologia.Application.Models
{
    /// <summary>
    /// The grid's load options (paging, sorting, filter) as LookupService receives them.
    /// </summary>
    public class SearchFilter : DataSourceLoadOptionsBase
    {
    }
}
