using System.Linq;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Text helpers of the imports.</summary>
    public static class Helpers
    {
        /// <summary>The text without special characters: letters, digits, spaces and . , - / are kept ("Cabo #3 (2m)" gives "Cabo 3 2m").</summary>
        public static string removeCaracteresEspeciais(string texto)
        {
            return texto == null ? null : new string(texto.Where(c => char.IsLetterOrDigit(c) || c == ' ' || c == '.' || c == ',' || c == '-' || c == '/').ToArray());
        }
    }
}
