/*
 * Backs both IRepository and ILookupRepository with a plain list so services run without a
 * database. Reads query Itens directly and so never see queued changes; Add, Update and Remove
 * only enqueue closures that SaveChanges runs in order. ResultadoInsert and FalharRemocao let
 * tests force a refused batch insert or a throwing removal.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;
using Tecnologia.Application.Interfaces;
using Tecnologia.Domain.Entities;

namespace Tecnologia.Application.Services.Tests
{
    /// <summary>
    /// In-memory repository: changes wait until SaveChanges, which gives new rows their Id.
    /// </summary>
    public class MemoriaRepositorio<TEntity> : IRepository<TEntity>, ILookupRepository where TEntity : Entity
    {
        /// <summary>
        /// Closures run by SaveChanges in the order queued, then discarded.
        /// </summary>
        private readonly List<Action> _pendentes = new List<Action>();
        /// <summary>
        /// Incremented as each queued add runs, so Ids follow save order from 1.
        /// </summary>
        private long _ultimoId;

        public List<TEntity> Itens { get; } = new List<TEntity>();

        public bool ResultadoInsert { get; set; } = true;

        public bool FalharRemocao { get; set; }

        /// <summary>
        /// Null when no row has the id; SingleOrDefault throws if two share it.
        /// </summary>
        public TEntity Get(long id) => Itens.SingleOrDefault(x => x.Id == id);

        public Task<TEntity> GetByIdAsync(long id) => Task.FromResult(Get(id));

        public TEntity GetIdAsNoTracking(long id) => Get(id);

        public Task<TEntity> GetIdAsNoTrackingAsync(long id) => GetByIdAsync(id);

        public TEntity GetFirst() => Itens.FirstOrDefault();

        public Task<TEntity> GetFirstAsync() => Task.FromResult(GetFirst());

        public IQueryable<TEntity> GetAll() => Itens.AsQueryable();

        /// <summary>
        /// Null for any type other than TEntity.
        /// </summary>
        public IQueryable GetGenericQueriable(Type entityType) => entityType == typeof(TEntity) ? GetAll() : null;

        public void Add(TEntity entity) => _pendentes.Add(() =>
        {
            // Assigned at save time, so hooks that run before saving see Id 0.
            entity.Id = ++_ultimoId;
            Itens.Add(entity);
        });

        public bool Insert(IEnumerable<TEntity> items, bool cached)
        {
            // Refusal queues nothing, so no item of the batch is stored.
            if (!ResultadoInsert) return false;
            foreach (var item in items) Add(item);
            return true;
        }

        public Task<bool> InsertAsync(IEnumerable<TEntity> items, bool cached) => Task.FromResult(Insert(items, cached));

        /// <summary>
        /// At save, swaps the stored object for the given instance at the position with the same
        /// Id.
        /// </summary>
        public void Update(TEntity entity) => _pendentes.Add(() => Itens[Itens.FindIndex(x => x.Id == entity.Id)] = entity);

        public void Update(IEnumerable<TEntity> entities)
        {
            foreach (var entity in entities) Update(entity);
        }

        public void Remove(long id)
        {
            // Throws at call time, before queueing, so nothing is removed.
            if (FalharRemocao) throw new InvalidOperationException("registro em uso");
            _pendentes.Add(() => Itens.RemoveAll(x => x.Id == id));
        }

        public void Remove(TEntity entity) => Remove(entity.Id);

        public void RemoveRange(IEnumerable<TEntity> entities)
        {
            foreach (var entity in entities) Remove(entity);
        }

        public Task RemoveRangeAsync(Expression<Func<TEntity, bool>> predicate)
        {
            // Materialises the matches before queueing one removal per entity.
            RemoveRange(Itens.Where(predicate.Compile()).ToList());
            return Task.CompletedTask;
        }

        public void SaveChanges()
        {
            foreach (var pendente in _pendentes) pendente();
            _pendentes.Clear();
        }

        public Task SaveChangesAsync()
        {
            SaveChanges();
            return Task.CompletedTask;
        }

        public string GetTableName() => GetTableName(typeof(TEntity));

        public string GetTableName(Type typeEntity) => typeEntity.Name;
    }
}
