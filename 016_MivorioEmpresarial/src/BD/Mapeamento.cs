using LinqToDB.Mapping;
using LinqToDB.Metadata;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// How classes map to tables: the linq2db attributes of BD.Tabelas and the System.Data.Linq
    /// attributes ([Table(Name)]/[Column(Name, IsPrimaryKey)]) of the Dominio entities.
    /// </summary>
    public static class Mapeamento
    {
        public static readonly MappingSchema Esquema = CriarEsquema();

        private static MappingSchema CriarEsquema()
        {
            var esquema = new MappingSchema("Mivorio.Empresarial");
            esquema.AddMetadataReader(new SystemDataLinqAttributeReader());
            return esquema;
        }
    }
}
