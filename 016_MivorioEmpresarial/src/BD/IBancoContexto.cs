using System;
using System.Linq.Expressions;
using System.Threading.Tasks;

namespace Mivorio.Empresarial.BD
{
    /// <summary>
    /// The look-ups a screen needs from the data context (resolved through IoC.Kernel).
    /// </summary>
    public interface IBancoContexto : IDisposable
    {
        T BuscarUmRegistro<T>(Expression<Func<T, bool>> filtro) where T : class;

        Task<T> BuscarUmRegistroAsync<T>(Expression<Func<T, bool>> filtro) where T : class;

        /// <summary>A context on a connection of its own, for the caller to dispose.</summary>
        IBancoContexto ObterNovaConexao();
    }
}
