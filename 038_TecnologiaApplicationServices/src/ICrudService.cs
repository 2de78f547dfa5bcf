/*
 * Declares a generic data-access contract for a single entity type, restricted to subclasses of
 * Entity. It covers lookup, listing, insert, update and delete, mostly in both synchronous and
 * asynchronous forms and often in single-item and batch forms. Separate SaveChanges methods sit
 * beside "AndSave" variants, and paired before/after hook methods cover insert, update and delete,
 * with an after hook for reads.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Tecnologia.Domain.Entities;
using Tecnologia.Infra.Framework.LifecycleAbstractions;

namespace Tecnologia.Application.Services
{
    public interface ICrudService<TEntity> : IScopedDependency
        where TEntity : Entity
    {
        TEntity GetFirst();
        Task<TEntity> GetFirstAsync();

        Task<TEntity> GetByIdAsync(long id);

        /// <summary>
        /// Returns a Task despite having no Async suffix, so callers must await it just like
        /// InsertAsync.
        /// </summary>
        Task<TEntity> Insert(TEntity entity);

        /// <summary>
        /// The batch insert reports its outcome as a bool, and cached defaults to true when the
        /// caller omits it.
        /// </summary>
        bool Insert(IEnumerable<TEntity> items, bool cached = true);

        Task<TEntity> InsertAsync(TEntity entity);

        Task InsertAsync(IEnumerable<TEntity> items, bool cached = true);

        Task<bool> InsertAndSaveAsync(IEnumerable<TEntity> items, bool cached = true);

        void SaveChanges();

        Task SaveChangesAsync();

        TEntity Update(TEntity entity);

        Task<TEntity> UpdateAsync(TEntity entity);

        Task<TEntity> UpdateAndSaveAsync(TEntity entity);

        Task<IEnumerable<TEntity>> UpdateAndSaveAsync(IEnumerable<TEntity> entities);

        IEnumerable<TEntity> UpdateAndSave(IEnumerable<TEntity> entities);

        TEntity UpdateAndSave(TEntity entity);

        /// <summary>
        /// Also returns a Task without an Async suffix, so it must be awaited.
        /// </summary>
        Task<TEntity> Save(TEntity entity);

        Task DeleteAndSaveAsync(long id);

        Task AtivarInativar(long id);

        void Delete(long id);

        /// <summary>
        /// Takes an expression tree rather than a plain delegate, so an implementation can inspect
        /// or translate the predicate instead of only invoking it.
        /// </summary>
        Task Delete(System.Linq.Expressions.Expression<Func<TEntity, bool>> predicate);

        Task Delete(TEntity entity);

        Task DeleteAsync(long id);

        Task DeleteRange(IEnumerable<TEntity> entities);
        /// <summary>
        /// Returning IQueryable lets callers compose further filters or projections before the
        /// query runs, unlike Listar, which returns a plain IEnumerable.
        /// </summary>
        IQueryable<TEntity> GetAll();

        IEnumerable<TEntity> Listar();

        TEntity Get(long id);

        TEntity GetAsNoTracking(long id);

        Task<TEntity> GetAsNoTrackingAsync(long id);

        string GetTableName();

        /// <summary>
        /// Accepts any Type, not only TEntity, so it can look up names for other entities.
        /// </summary>
        string GetTableName(Type typeEntity);
        void BeforeInsertBehavior(TEntity entity);

        void BeforeInsertBehavior(IEnumerable<TEntity> entities);
        Task BeforeInsertBehaviorAsync(TEntity entity);

        Task BeforeInsertBehaviorAsync(IEnumerable<TEntity> entities);

        void AfterInsertBehavior(TEntity entity);

        void AfterInsertBehavior(IEnumerable<TEntity> entities);

        Task AfterInsertBehaviorAsync(TEntity entity);

        Task AfterInsertBehaviorAsync(IEnumerable<TEntity> entities);

        void BeforeUpdateBehavior(TEntity entity);

        void AfterUpdateBehavior(TEntity entity);

        Task BeforeUpdateBehaviorAsync(TEntity entity);

        Task AfterUpdateBehaviorAsync(TEntity entity);

        void AfterGetBehavior(TEntity entity);

        /// <summary>
        /// The delete hooks receive only the id, not the entity instance.
        /// </summary>
        void BeforeDeleteBehavior(long id);

        void AfterDeleteBehavior(long id);

        Task BeforeDeleteBehaviorAsync(long id);

        Task AfterDeleteBehaviorAsync(long id);
    }
}
