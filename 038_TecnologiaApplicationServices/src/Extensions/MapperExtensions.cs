using System;
using System.Linq;
using AutoMapper;
using AutoMapper.QueryableExtensions;

namespace Tecnologia.Application.Extensions
{
    public static class MapperExtensions
    {
        /// <summary>
        /// Projects a query of a type known only at run time to the model type, with this mapper's maps.
        /// </summary>
        public static IQueryable ProjectTo(this IMapper mapper, Type destinationType, IQueryable source)
        {
            return source.ProjectTo(destinationType, mapper.ConfigurationProvider);
        }
    }
}
