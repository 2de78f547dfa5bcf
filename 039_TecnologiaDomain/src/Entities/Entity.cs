/*
 * Common base class that gives every entity derived from it a long Id.
 */
namespace Tecnologia.Domain.Entities
{
    public class Entity
    {
        public long Id { get; set; }
    }
}
