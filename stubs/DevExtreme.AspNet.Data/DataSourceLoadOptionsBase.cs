// Stand-in for DevExtreme.AspNet.Data's DataSourceLoadOptionsBase (not served by any registry here):
// the load options a data grid sends (paging, sorting, a simple filter, whether to count).
using System.Collections;

namespace DevExtreme.AspNet.Data
{
    public class DataSourceLoadOptionsBase
    {
        public int Skip { get; set; }

        public int Take { get; set; }

        public bool RequireTotalCount { get; set; }

        public SortingInfo[] Sort { get; set; }

        /// <summary>
        /// [field, operation, value] (operation "=" when left out), or such filters joined by
        /// "and"/"or", or ["!", filter].
        /// </summary>
        public IList Filter { get; set; }
    }

    public class SortingInfo
    {
        public string Selector { get; set; }

        public bool Desc { get; set; }
    }
}
