/*
 * Generic base service for any Entity subtype that forwards reads and writes to an
 * IRepository<TEntity> and wraps inserts, updates and deletes in before/after hook methods that do
 * nothing by default. Subclasses pass the repository through the protected constructor and
 * override the hooks to add their own rules. Methods differ in whether they persist: the insert
 * methods, the "AndSave" variants, UpdateAsync, DeleteRange, Delete(TEntity) and
 * DeleteAndSaveAsync call SaveChanges or SaveChangesAsync, while Update, Delete(long) and both
 * DeleteAsync overloads leave saving to a later SaveChanges call.
 */
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using AutoMapper;
using Tecnologia.Application.Interfaces;
using Tecnologia.Domain.Entities;
using Tecnologia.Infra.Framework.LifecycleAbstractions;

namespace Tecnologia.Application.Services
{
    public abstract class CrudService<TEntity>
        : ICrudService<TEntity>, IScopedDependency where TEntity : Entity
    {
        /// <summary>
        /// Single repository shared by every method; all queries, tracking changes and saves go
        /// through it.
        /// </summary>
        private readonly IRepository<TEntity> _repository;

        protected CrudService(IRepository<TEntity> repository)
        {
            _repository = repository;
        }

        public virtual async Task<TEntity> GetByIdAsync(long id)
        {
            return await _repository.GetByIdAsync(id);
        }

        public virtual async Task<TEntity> GetIdAsNoTrackingAsync(long id)
        {
            return await _repository.GetIdAsNoTrackingAsync(id);
        }

        public virtual TEntity GetFirst()
        {
            return _repository.GetFirst();
        }

        public virtual async Task<TEntity> GetFirstAsync()
        {
            return await _repository.GetFirstAsync();
        }

        /// <summary>
        /// Runs the synchronous before/after insert hooks even though the save is awaited; the
        /// after hook sees the entity after SaveChangesAsync completes.
        /// </summary>
        public virtual async Task<TEntity> Insert(TEntity entity)
        {
            BeforeInsertBehavior(entity);
            _repository.Add(entity);
            await _repository.SaveChangesAsync();

            AfterInsertBehavior(entity);
            return entity;
        }

        /// <summary>
        /// Same flow as Insert but awaits the async hook variants, so overrides of the synchronous
        /// hooks are not run here.
        /// </summary>
        public virtual async Task<TEntity> InsertAsync(TEntity entity)
        {
            await BeforeInsertBehaviorAsync(entity);
            _repository.Add(entity);

            await _repository.SaveChangesAsync();

            await AfterInsertBehaviorAsync(entity);
            return entity;
        }

        public virtual async Task InsertAsync(IEnumerable<TEntity> items, bool cached = true)
        {
            // Materialising once lets the hooks and the repository see the same list and keeps a
            // lazy enumerable from being enumerated several times.
            var itemsList = items.ToList();

            await BeforeInsertBehaviorAsync(itemsList);
            // The boolean result of the repository insert is ignored here, so the after hook
            // always runs once the save finishes.
            await _repository.InsertAsync(itemsList, cached);
            await _repository.SaveChangesAsync();

            await AfterInsertBehaviorAsync(itemsList);
        }

        public virtual bool Insert(IEnumerable<TEntity> items, bool cached = true)
        {
            var itemsList = items.ToList();

            BeforeInsertBehavior(itemsList);
            var result = _repository.Insert(itemsList, cached);
            _repository.SaveChanges();

            // SaveChanges has already run whatever the result; only the after hook depends on it,
            // e.g. a false result skips AfterInsertBehavior but still saves.
            if (result)
            {
                AfterInsertBehavior(itemsList);
            }

            return result;
        }

        /// <summary>
        /// Async counterpart of Insert(IEnumerable): saves unconditionally and runs the after hook
        /// only when the repository reports success.
        /// </summary>
        public virtual async Task<bool> InsertAndSaveAsync(IEnumerable<TEntity> items, bool cached = true)
        {
            var itemsList = items.ToList();

            await BeforeInsertBehaviorAsync(itemsList);
            var result = await _repository.InsertAsync(itemsList, cached);
            await _repository.SaveChangesAsync();

            if (result)
            {
                await AfterInsertBehaviorAsync(itemsList);
            }

            return result;
        }

        public void SaveChanges()
        {
            _repository.SaveChanges();
        }

        public async Task SaveChangesAsync()
        {
            await _repository.SaveChangesAsync();
        }

        /// <summary>
        /// Marks the entity as updated and runs the hooks without saving; call SaveChanges or
        /// SaveChangesAsync afterwards to persist.
        /// </summary>
        public virtual TEntity Update(TEntity entity)
        {
            BeforeUpdateBehavior(entity);
            _repository.Update(entity);

            AfterUpdateBehavior(entity);

            return entity;
        }

        public virtual async Task<TEntity> UpdateAsync(TEntity entity)
        {
            await BeforeUpdateBehaviorAsync(entity);
            _repository.Update(entity);

            // The after-update hook runs before SaveChangesAsync, so anything it changes on
            // tracked entities is included in the same save.
            await AfterUpdateBehaviorAsync(entity);
            await _repository.SaveChangesAsync();
            return entity;
        }

        /// <summary>
        /// Uses the synchronous hooks, unlike UpdateAsync, and saves after the after hook.
        /// </summary>
        public virtual async Task<TEntity> UpdateAndSaveAsync(TEntity entity)
        {
            BeforeUpdateBehavior(entity);
            _repository.Update(entity);

            AfterUpdateBehavior(entity);
            await _repository.SaveChangesAsync();
            return entity;
        }

        /// <summary>
        /// No hooks run for the collection overloads; the same enumerable that was passed in is
        /// returned.
        /// </summary>
        public virtual async Task<IEnumerable<TEntity>> UpdateAndSaveAsync(IEnumerable<TEntity> entities)
        {
            _repository.Update(entities);
            await _repository.SaveChangesAsync();

            return entities;
        }

        public virtual IEnumerable<TEntity> UpdateAndSave(IEnumerable<TEntity> entities)
        {
            _repository.Update(entities);
            _repository.SaveChanges();

            return entities;
        }

        public virtual TEntity UpdateAndSave(TEntity entity)
        {
            _repository.Update(entity);
            _repository.SaveChanges();

            return entity;
        }

        /// <summary>
        /// Chooses by identity: an Id above zero is treated as existing, e.g. Id 15 goes to
        /// UpdateAndSaveAsync, while Id 0 or a negative Id goes to Insert.
        /// </summary>
        public virtual async Task<TEntity> Save(TEntity entity)
        {
            if (entity.Id > 0)
            {
                return await UpdateAndSaveAsync(entity);
            }

            return await Insert(entity);
        }

        /// <summary>
        /// Runs the async delete hooks, then saves once after both hooks.
        /// </summary>
        public virtual async Task DeleteAndSaveAsync(long id)
        {
            try
            {
                await BeforeDeleteBehaviorAsync(id);
                _repository.Remove(id);
                await AfterDeleteBehaviorAsync(id);

                await _repository.SaveChangesAsync();
            }
            catch (System.Exception)
            {
                // Any failure in the hooks, the removal or the save surfaces as this one message,
                // and the caught exception is not attached as the inner exception.
                throw new System.Exception("Ocorreu um erro ao remover o registro, entre em contato com a administração.");
            }
        }

        /// <summary>
        /// Flips a bool property named Ativo through reflection, so it works on any TEntity that
        /// declares one and fails with NotSupportedException otherwise.
        /// </summary>
        public virtual async Task AtivarInativar(long id)
        {
            var entity = await _repository.GetByIdAsync(id);
            var ativo = typeof(TEntity).GetProperty("Ativo", typeof(bool))
                ?? throw new System.NotSupportedException($"{typeof(TEntity).Name} não possui a propriedade Ativo.");

            // Reads the current value and writes its negation, e.g. true becomes false; the change
            // is saved through UpdateAndSaveAsync(TEntity), which runs the synchronous update
            // hooks.
            ativo.SetValue(entity, !(bool)ativo.GetValue(entity));
            await UpdateAndSaveAsync(entity);
        }

        /// <summary>
        /// Synchronous hooks around a removal by key; no save happens here.
        /// </summary>
        public virtual void Delete(long id)
        {
            BeforeDeleteBehavior(id);
            _repository.Remove(id);
            AfterDeleteBehavior(id);
        }

        public virtual async Task DeleteAsync(long id)
        {
            await BeforeDeleteBehaviorAsync(id);
            _repository.Remove(id);
            await AfterDeleteBehaviorAsync(id);
        }

        /// <summary>
        /// Hooks receive the entity's Id, so overrides written for the long overloads also apply
        /// when deleting by instance.
        /// </summary>
        public virtual async Task DeleteAsync(TEntity entity)
        {
            await BeforeDeleteBehaviorAsync(entity.Id);
            _repository.Remove(entity);
            await AfterDeleteBehaviorAsync(entity.Id);
        }

        /// <summary>
        /// Removes every row matching the predicate through the repository; no hooks run and this
        /// method adds no SaveChanges call.
        /// </summary>
        public virtual async Task Delete(Expression<System.Func<TEntity, bool>> predicate)
        {
            await _repository.RemoveRangeAsync(predicate);
        }

        /// <summary>
        /// The after hook runs after SaveChangesAsync, so it observes the range already persisted
        /// as removed.
        /// </summary>
        public virtual async Task DeleteRange(IEnumerable<TEntity> entities)
        {
            await BeforeDeleteRangeBehaviorAsync(entities);
            _repository.RemoveRange(entities);
            await _repository.SaveChangesAsync();
            await AfterDeleteRangeBehaviorAsync(entities);
        }

        /// <summary>
        /// Removes and saves directly, without the delete hooks.
        /// </summary>
        public virtual async Task Delete(TEntity entity)
        {
            _repository.Remove(entity);
            await _repository.SaveChangesAsync();
        }

        public virtual IQueryable<TEntity> GetAll()
        {
            return _repository.GetAll();
        }

        /// <summary>
        /// Returns the query typed as IEnumerable, so LINQ applied to the result by callers runs
        /// through Enumerable in memory rather than being translated by the query provider.
        /// </summary>
        public virtual IEnumerable<TEntity> Listar()
        {
            return GetAll();
        }

        public virtual TEntity Get(long id)
        {
            return _repository.Get(id);
        }

        public virtual TEntity GetAsNoTracking(long id)
        {
            return _repository.GetIdAsNoTracking(id);
        }

        /// <summary>
        /// Same repository call as GetIdAsNoTrackingAsync.
        /// </summary>
        public virtual async Task<TEntity> GetAsNoTrackingAsync(long id)
        {
            return await _repository.GetIdAsNoTrackingAsync(id);
        }

        public string GetTableName()
        {
            return _repository.GetTableName();
        }

        public string GetTableName(System.Type typeEntity)
        {
            return _repository.GetTableName(typeEntity);
        }

        /// <summary>
        /// Default no-op hooks; every hook returns immediately or returns Task.CompletedTask until
        /// a subclass overrides it.
        /// </summary>
        public virtual void BeforeInsertBehavior(TEntity entity)
        {
        }

        public virtual Task BeforeInsertBehaviorAsync(TEntity entity)
        {
            return Task.CompletedTask;
        }

        public virtual void BeforeInsertBehavior(IEnumerable<TEntity> entities)
        {
        }

        public virtual Task BeforeInsertBehaviorAsync(IEnumerable<TEntity> entities)
        {
            return Task.CompletedTask;
        }

        public virtual void AfterInsertBehavior(TEntity entity)
        {
        }

        public virtual Task AfterInsertBehaviorAsync(TEntity entity)
        {
            return Task.CompletedTask;
        }

        public virtual void AfterInsertBehavior(IEnumerable<TEntity> entities)
        {
        }

        public virtual Task AfterInsertBehaviorAsync(IEnumerable<TEntity> entities)
        {
            return Task.CompletedTask;
        }

        public virtual void BeforeUpdateBehavior(TEntity entity)
        {
        }

        public virtual void AfterUpdateBehavior(TEntity entity)
        {

        }

        public virtual Task BeforeUpdateBehaviorAsync(TEntity entity)
        {
            return Task.CompletedTask;
        }

        public virtual Task AfterUpdateBehaviorAsync(TEntity entity)
        {
            return Task.CompletedTask;
        }

        public virtual void AfterGetBehavior(TEntity entity)
        {

        }

        public virtual void BeforeDeleteBehavior(long id)
        {

        }

        public virtual void AfterDeleteBehavior(long id)
        {

        }

        public virtual Task BeforeDeleteBehaviorAsync(long id)
        {
            return Task.CompletedTask;
        }

        public virtual Task AfterDeleteBehaviorAsync(long id)
        {
            return Task.CompletedTask;
        }

        public virtual Task BeforeDeleteRangeBehaviorAsync(IEnumerable<TEntity> entities)
        {
            return Task.CompletedTask;
        }

        public virtual Task AfterDeleteRangeBehaviorAsync(IEnumerable<TEntity> entities)
        {
            return Task.CompletedTask;
        }
    }
}
