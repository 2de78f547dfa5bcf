/*
 * Declares persistence for one Entity-derived type: lookups by numeric id in tracked and
 * no-tracking forms, the first row, and a full query; adding, batch inserting with a success flag,
 * updating and removing one entity, a list or a predicate's matches; an explicit SaveChanges step;
 * and table-name lookup for its own type or another.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using Tecnologia.Domain.Entities;

namespace Tecnologia.Application.Interfaces
{
    /// <summary>
    /// Store of one entity type, handed to CrudService by the host.
    /// </summary>
    public interface IRepository<TEntity> where TEntity : Entity
    {
        TEntity Get(long id);

        Task<TEntity> GetByIdAsync(long id);

        TEntity GetIdAsNoTracking(long id);

        Task<TEntity> GetIdAsNoTrackingAsync(long id);

        TEntity GetFirst();

        Task<TEntity> GetFirstAsync();

        IQueryable<TEntity> GetAll();

        void Add(TEntity entity);

        bool Insert(IEnumerable<TEntity> items, bool cached);

        Task<bool> InsertAsync(IEnumerable<TEntity> items, bool cached);

        void Update(TEntity entity);

        void Update(IEnumerable<TEntity> entities);

        void Remove(long id);

        void Remove(TEntity entity);

        void RemoveRange(IEnumerable<TEntity> entities);

        Task RemoveRangeAsync(Expression<Func<TEntity, bool>> predicate);

        void SaveChanges();

        Task SaveChangesAsync();

        string GetTableName();

        string GetTableName(Type typeEntity);
    }
}
