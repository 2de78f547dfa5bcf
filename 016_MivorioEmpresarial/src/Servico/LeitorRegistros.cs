using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// Reads rows of a query on the given SQL Server connection string into objects: a column fills the property its
    /// [Column] names, or else the property whose name is the column's without underscores (DS_EMPRESA fills
    /// dsEmpresa), case ignored. Values are converted to the property's type; NULL leaves the property unset.
    /// </summary>
    internal static class LeitorRegistros
    {
        public static List<T> Ler<T>(string conexao, string sql, params SqlParameter[] parametros) where T : new()
        {
            var propriedades = typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanWrite).ToList();
            var lista = new List<T>();
            using (var conexaoSql = new SqlConnection(conexao))
            using (var comando = new SqlCommand(sql, conexaoSql))
            {
                comando.Parameters.AddRange(parametros);
                conexaoSql.Open();
                using (var leitor = comando.ExecuteReader())
                {
                    var destinos = Enumerable.Range(0, leitor.FieldCount).Select(i => Propriedade(propriedades, leitor.GetName(i))).ToArray();
                    while (leitor.Read())
                    {
                        var objeto = new T();
                        for (var i = 0; i < leitor.FieldCount; i++)
                        {
                            if (destinos[i] == null || leitor.IsDBNull(i))
                                continue;
                            var tipo = Nullable.GetUnderlyingType(destinos[i].PropertyType) ?? destinos[i].PropertyType;
                            var valor = leitor.GetValue(i);
                            destinos[i].SetValue(objeto, tipo.IsEnum ? Enum.ToObject(tipo, valor) : Convert.ChangeType(valor, tipo));
                        }
                        lista.Add(objeto);
                    }
                }
            }
            return lista;
        }

        private static PropertyInfo Propriedade(List<PropertyInfo> propriedades, string coluna)
        {
            return propriedades.FirstOrDefault(p => string.Equals(p.GetCustomAttribute<ColumnAttribute>()?.Name, coluna, StringComparison.OrdinalIgnoreCase))
                ?? propriedades.FirstOrDefault(p => string.Equals(p.Name, coluna, StringComparison.OrdinalIgnoreCase))
                ?? propriedades.FirstOrDefault(p => string.Equals(p.Name, coluna.Replace("_", ""), StringComparison.OrdinalIgnoreCase));
        }
    }
}
