using System;
using System.Collections.Generic;

namespace Mivorio.Empresarial.DBO
{
    /// <summary>
    /// SQL access the repositories and services are built on: queries mapped to T by column name (or
    /// alias), to a scalar, or to a dynamic row; commands; inserts returning the new identity.
    /// Disposable, so a caller may hold one in a Using block.
    /// </summary>
    public interface IRepositorioBase : IDisposable
    {
        /// <summary>The first row, as a dynamic object with one member per column; null when none.</summary>
        dynamic BuscarPorQuery(string query);

        /// <summary>The first row mapped to T (or its first column when T is a scalar); default when none.</summary>
        T BuscarPorQuery<T>(string query);

        IEnumerable<dynamic> BuscarTodosPorQuery(string query);

        IEnumerable<T> BuscarTodosPorQuery<T>(string query);

        /// <summary>The first row of T's table (from T's mapping) that matches the given WHERE condition.</summary>
        T BuscarPorQueryGerador<T>(string condicao);

        IEnumerable<T> BuscarTodosPorQueryGerador<T>(string condicao);

        /// <summary>Runs the SQL and returns the rows it gives (none for a command).</summary>
        IEnumerable<dynamic> Query(string query);

        /// <summary>Runs a SQL command; returns the number of rows it touched.</summary>
        int ExecutarComando(string comando);

        /// <summary>Runs an INSERT and returns the identity it generated.</summary>
        int Inserir(string comando);
    }
}
