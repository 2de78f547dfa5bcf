/*
 * Seeding contract that adds data to an Entity Framework Core model while the model is being
 * built.
 */
using Microsoft.EntityFrameworkCore;

namespace Tecnologia.Domain.Seeds
{
    public interface IDbContextSeed
    {
        void Seed(ModelBuilder modelBuilder);
    }
}
