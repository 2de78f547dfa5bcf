// Stand-in for DevExtreme.AspNet.Data's DataSourceLoader (not served by any registry here). Load
// applies the options to the query (filter, sort, skip, take), runs it through the query's own
// provider and returns the rows, with the total count when RequireTotalCount is set.
using System;
using System.Collections;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;
using DevExtreme.AspNet.Data.ResponseModel;

namespace DevExtreme.AspNet.Data
{
    public static class DataSourceLoader
    {
        /// <summary>
        /// Unlike the library's Load, which is generic over the element type (IQueryable&lt;T&gt;
        /// or IEnumerable&lt;T&gt;), this one takes a non-generic IQueryable and builds each step
        /// against source.ElementType. It applies only the filter, the sort, Skip, Take and the
        /// total count. None of the grouping, summaries or select that the library supports are
        /// handled here.
        /// </summary>
        public static LoadResult Load(IQueryable source, DataSourceLoadOptionsBase options)
        {
            options ??= new DataSourceLoadOptionsBase();
            var parameter = Expression.Parameter(source.ElementType, "x");

            if (options.Filter != null && options.Filter.Count > 0)
            {
                var predicate = Expression.Lambda(BuildFilter(parameter, options.Filter), parameter);
                source = Call(source, "Where", null, predicate);
            }

            var result = new LoadResult();
            if (options.RequireTotalCount)
            {
                result.totalCount = (int)source.Provider.Execute(Expression.Call(typeof(Queryable), "Count",
                    new[] { source.ElementType }, source.Expression));
            }

            var first = true;
            foreach (var sort in options.Sort ?? new SortingInfo[0])
            {
                var member = Member(parameter, sort.Selector);
                var method = (first ? "OrderBy" : "ThenBy") + (sort.Desc ? "Descending" : "");
                source = Call(source, method, member.Type, Expression.Lambda(member, parameter));
                first = false;
            }

            if (options.Skip > 0) source = Call(source, "Skip", null, Expression.Constant(options.Skip));
            if (options.Take > 0) source = Call(source, "Take", null, Expression.Constant(options.Take));

            result.data = source.Cast<object>().ToList();
            return result;
        }

        private static IQueryable Call(IQueryable source, string method, Type keyType, Expression argument)
        {
            var types = keyType == null ? new[] { source.ElementType } : new[] { source.ElementType, keyType };
            var operand = argument is LambdaExpression ? Expression.Quote(argument) : argument;
            return source.Provider.CreateQuery(Expression.Call(typeof(Queryable), method, types, source.Expression, operand));
        }

        private static Expression Member(Expression parameter, string selector)
        {
            return selector.Split('.').Aggregate(parameter, Expression.PropertyOrField);
        }

        private static Expression BuildFilter(ParameterExpression parameter, IList filter)
        {
            if (filter.Count == 2 && "!".Equals(filter[0]))
                return Expression.Not(BuildFilter(parameter, (IList)filter[1]));

            if (filter[0] is IList)
            {
                Expression body = null;
                var or = false;
                foreach (var item in filter)
                {
                    if (item is string join)
                    {
                        or = join.Equals("or", StringComparison.OrdinalIgnoreCase);
                        continue;
                    }

                    var part = BuildFilter(parameter, (IList)item);
                    body = body == null ? part : or ? Expression.OrElse(body, part) : Expression.AndAlso(body, part);
                }

                return body;
            }

            var member = Member(parameter, (string)filter[0]);
            var operation = filter.Count == 2 ? "=" : ((string)filter[1]).ToLowerInvariant();
            var value = Constant(filter[filter.Count - 1], member.Type);

            switch (operation)
            {
                case "=": return Expression.Equal(member, value);
                case "<>": return Expression.NotEqual(member, value);
                case "<": return Compare(ExpressionType.LessThan, member, value);
                case ">": return Compare(ExpressionType.GreaterThan, member, value);
                case "<=": return Compare(ExpressionType.LessThanOrEqual, member, value);
                case ">=": return Compare(ExpressionType.GreaterThanOrEqual, member, value);
                case "contains":
                case "startswith":
                case "endswith":
                    var name = operation == "contains" ? "Contains" : operation == "startswith" ? "StartsWith" : "EndsWith";
                    var text = Expression.Call(member, typeof(object).GetMethod("ToString"));
                    return Expression.AndAlso(Expression.NotEqual(member, Expression.Constant(null, member.Type)),
                        Expression.Call(text, typeof(string).GetMethod(name, new[] { typeof(string) }),
                            Expression.Constant(Convert.ToString(filter[2], CultureInfo.InvariantCulture))));
                case "notcontains":
                    return Expression.Not(BuildFilter(parameter, new[] { filter[0], "contains", filter[2] }));
                default:
                    throw new ArgumentException("Operação de filtro não suportada: " + operation);
            }
        }

        private static Expression Compare(ExpressionType type, Expression member, Expression value)
        {
            if (member.Type == typeof(string))
            {
                var compare = Expression.Call(typeof(string).GetMethod("Compare", new[] { typeof(string), typeof(string) }), member, value);
                return Expression.MakeBinary(type, compare, Expression.Constant(0));
            }

            return Expression.MakeBinary(type, member, value);
        }

        private static Expression Constant(object value, Type type)
        {
            if (value == null) return Expression.Constant(null, type);

            var target = Nullable.GetUnderlyingType(type) ?? type;
            object converted;
            if (target.IsEnum)
                converted = value is string name ? Enum.Parse(target, name) : Enum.ToObject(target, value);
            else if (target == typeof(DateTime) && value is string date)
                converted = DateTime.Parse(date, CultureInfo.InvariantCulture);
            else if (target == typeof(Guid) && value is string guid)
                converted = Guid.Parse(guid);
            else
                converted = Convert.ChangeType(value, target, CultureInfo.InvariantCulture);

            return Expression.Constant(converted, type);
        }
    }
}
