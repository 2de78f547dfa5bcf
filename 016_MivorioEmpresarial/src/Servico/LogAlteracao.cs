using System;
using System.Collections.Generic;
using System.Data.Linq.Mapping;
using System.Linq;
using Mivorio.Empresarial.Dominio.Entidades;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>
    /// The field-level audit of the maintenance screens (011 BaseViewModel.CreateLog): one TBL_LOG row
    /// for each property of the record that changed since it was read.
    /// </summary>
    public class LogAlteracao
    {
        /// <summary>
        /// Writes one Log row for each property whose value differs between objeto and logObjeto (its
        /// state at the last search). It returns false when T has no key property or anything throws,
        /// and it never rethrows.
        /// </summary>
        public bool CriarLog<T>(T objeto, T logObjeto, int codigoUsuario) where T : class
        {
            try
            {
                if (logObjeto == null)
                {
                    return true; //first creation, nothing to compare
                }

                var rep = new Repositorio.RepositorioBase();
                var logs = new List<Log>();
                // Throws a null reference, which is caught below, if T has no TableAttribute.
                var table = (typeof(T).GetCustomAttributes(typeof(TableAttribute), false).FirstOrDefault() as TableAttribute).Name;
                var ignoreProperties = new List<string>() { "DataCadastro", "UsuarioCadastroId", "DataAtualizacao", "UsuarioAtualizacaoId" , "FiliaisPermitidas",
                    									"dtCadastro", "dtAtualizacao", "cdUsuario", "cdUsuarioAt", "dsUsuario", "dsUsuarioAt", "dsHorasContrato"};
                // These audit and timestamp fields are skipped, so saving alone does not log them.
                var props = typeof(T).GetProperties().Where(p => !ignoreProperties?.Contains(p.Name) ?? false).ToArray();
                var primaryKeyProp = typeof(T).GetProperties().Where(p => p.GetCustomAttributes(typeof(ColumnAttribute), false).FirstOrDefault() != null && (p.GetCustomAttributes(typeof(ColumnAttribute), false).FirstOrDefault() as ColumnAttribute).IsPrimaryKey).FirstOrDefault();
                if (primaryKeyProp != null)
                {
                    // Throws when the key is null, for example on a new record. The catch then
                    // returns false.
                    var pk = (int)primaryKeyProp.GetValue(objeto, null);
                    foreach (var prop in props)
                    {
                        var newValue = prop.GetValue(objeto, null);
                        var oldValue = prop.GetValue(logObjeto, null);
                        if (prop.Name == primaryKeyProp.Name) continue;
                        if (oldValue == null && newValue == null) continue;
                        // If the old value is null but the new one is not, the change is logged.
                        if (oldValue != null && oldValue.Equals(newValue)) continue;

                        var column = prop.GetCustomAttributes(typeof(ColumnAttribute), false).FirstOrDefault() as ColumnAttribute;

                        // Values are stored through ToString. The field name comes from the column
                        // name, or is null if the property is not mapped.
                        logs.Add(new Log()
                        {
                            cdUsuario = codigoUsuario,
                            cdChaveTabela = pk,
                            cdFormulario = 0,
                            dsTabela = table,
                            dsCampo = column?.Name,
                            dsDadosAnteriores = oldValue?.ToString(),
                            dsFormulario = "",

                            dsNomeform = "",
                            dsDadosAtuais = newValue?.ToString(),
                            dtLog = DateTime.Now
                        });
                    }

                    foreach(var log in logs)
                    {
                        rep.Inserir(log);
                    }

                    return true;
                }
                return false;

            }
            catch (Exception)
            {
                return false;
            }
        }
    }
}
