/*
 * Loads DevExtreme data-source results from a query the repository builds for an entity type named
 * by a type-name string. The grid variant projects that query through AutoMapper to a model type
 * before loading. Type.GetType returns null when the name cannot be resolved. Task.Run moves the
 * synchronous DataSourceLoader.Load call onto the thread pool.
 */
using System;
using System.Threading.Tasks;
using AutoMapper;
using DevExtreme.AspNet.Data;
using DevExtreme.AspNet.Data.ResponseModel;
using Tecnologia.Application.Extensions;
using Tecnologia.Application.Interfaces;
using Tecnologia.Application.Models;
using Tecnologia.Infra.Framework.LifecycleAbstractions;

namespace Tecnologia.Application.Services
{
    public abstract class LookupService : IScopedDependency
    {
        private readonly ILookupRepository _lookupRepository;
        private readonly IMapper _mapper;

        public LookupService(IMapper mapper, ILookupRepository lookupRepository)
        {
            _mapper = mapper;
            _lookupRepository = lookupRepository;
        }

        public async Task<LoadResult> LoadDataForListAsync(string entityAssembly, SearchFilter filter)
        {
            var query = _lookupRepository.GetGenericQueriable(System.Type.GetType(entityAssembly));
            return await Task.Run(() => DataSourceLoader.Load(query, filter));
        }

        public async Task<LoadResult> LoadDataForGridAsync(string entityAssembly, string modelAssembly,
            SearchFilter filter)
        {
            var query = _lookupRepository.GetGenericQueriable(Type.GetType(entityAssembly));
            var projectedQuery = _mapper.ProjectTo(Type.GetType(modelAssembly), query);

            return await Task.Run(() => DataSourceLoader.Load(projectedQuery, filter));
        }
    }
}
