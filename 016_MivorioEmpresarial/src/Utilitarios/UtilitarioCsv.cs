using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>
    /// Reads the delimited files the item-import screens offer (orders, purchase orders, price lists): each
    /// line fills the writable properties of T in their declared order, one field each.
    /// </summary>
    public static class UtilitarioCsv
    {
        public static List<T> LerArquivo<T>(string caminho, bool possuiCabecalho, char separador) where T : new()
        {
            var propriedades = typeof(T).GetProperties().Where(p => p.CanWrite).ToArray();
            var linhas = File.ReadAllLines(caminho).Where(l => !string.IsNullOrWhiteSpace(l)).Skip(possuiCabecalho ? 1 : 0);
            var lista = new List<T>();
            foreach (var linha in linhas)
            {
                var campos = linha.Split(separador);
                var item = new T();
                for (var i = 0; i < propriedades.Length && i < campos.Length; i++)
                {
                    var tipo = Nullable.GetUnderlyingType(propriedades[i].PropertyType) ?? propriedades[i].PropertyType;
                    var texto = campos[i].Trim();
                    if (texto.Length == 0 && tipo != typeof(string)) continue;
                    propriedades[i].SetValue(item, tipo == typeof(string) ? texto : Convert.ChangeType(texto, tipo, CultureInfo.CurrentCulture));
                }
                lista.Add(item);
            }
            return lista;
        }
    }
}
