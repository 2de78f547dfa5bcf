using System.Text.RegularExpressions;
using Mivorio.PequenasEmpresas.Utils;

namespace Mivorio.PequenasEmpresas.Utilitarios
{
    public static class UtilitariosTexto
    {
        /// <summary>O texto sem acentos e só com letras, dígitos e espaços.</summary>
        public static string removeCaracteresEspeciais(string texto)
            => texto == null ? null : Regex.Replace(texto.RemoveAccents(), @"[^0-9A-Za-z\s]", "");
    }
}
