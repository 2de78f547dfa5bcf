// Stand-in for DevExtreme.AspNet.Data's LoadResult (not served by any registry here): the page of
// rows a grid gets back and, when asked for, the count of all rows that pass the filter.
using System.Collections;

namespace DevExtreme.AspNet.Data.ResponseModel
{
    public class LoadResult
    {
        public IEnumerable data { get; set; }

        public int totalCount { get; set; } = -1;
    }
}
