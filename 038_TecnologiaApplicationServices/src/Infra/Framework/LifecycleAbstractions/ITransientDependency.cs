namespace Tecnologia.Infra.Framework.LifecycleAbstractions
{
    /// <summary>
    /// Marker: the host registers the implementing class with a transient lifetime.
    /// </summary>
    public interface ITransientDependency
    {
    }
}
