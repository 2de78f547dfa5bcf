namespace Tecnologia.Infra.Framework.LifecycleAbstractions
{
    /// <summary>
    /// Marker: the host registers the implementing class with a scoped lifetime.
    /// </summary>
    public interface IScopedDependency
    {
    }
}
