/*
 * Contract for an integration that takes input of type T and a date, and returns the service's
 * insertion result through its IApiSyn.
 */
using Mivorio.IntegracaoSyn.Api;
using System;

namespace Mivorio.IntegracaoSyn
{
    /// <summary>
    /// T is contravariant, so an IIntegracao&lt;object&gt; can be used where an
    /// IIntegracao&lt;string&gt; is expected.
    /// </summary>
    public interface IIntegracao<in T>
    {
        IApiSyn Api { get; set; }

        Entidades.RetornoInsercaoDadosSyn Integrar(T dados, DateTime dataIntegracao);
    }
}
