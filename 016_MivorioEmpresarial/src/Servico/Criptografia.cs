using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>Hash codes the program makes (a login session's id).</summary>
    public static class Criptografia
    {
        /// <summary>The MD5 of the text followed by the salt, as 32 lower-case hex digits.</summary>
        public static string GerarCodigoMD5(string texto, string salt)
        {
            using (var md5 = MD5.Create())
                return string.Concat(md5.ComputeHash(Encoding.UTF8.GetBytes((texto ?? "") + (salt ?? ""))).Select(b => b.ToString("x2")));
        }
    }
}
