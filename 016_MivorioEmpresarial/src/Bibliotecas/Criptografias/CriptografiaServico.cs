using System;
using System.Security.Cryptography;
using System.Text;

namespace Mivorio.Empresarial.Bibliotecas.Criptografias
{
    /// <summary>
    /// The program's cipher for the database password it keeps in the "Empresarial" connection string
    /// (026 IntegracaoLogin writes it with Cifra; the data layer reads it back with Decifra). Same
    /// scheme as 026's Cryptografia: TripleDES in ECB mode, keyed by the MD5 of the program's key,
    /// Base64 text. Both return "" when the text cannot be handled, as Cryptografia does.
    /// </summary>
    public class CriptografiaServico
    {
        private const string Chave = "@159!357%";

        public string Cifra(string texto)
        {
            try
            {
                using (var des = CriarAlgoritmo())
                using (var transformacao = des.CreateEncryptor())
                {
                    var buffer = Encoding.ASCII.GetBytes(texto);
                    return Convert.ToBase64String(transformacao.TransformFinalBlock(buffer, 0, buffer.Length));
                }
            }
            catch (Exception)
            {
                return "";
            }
        }

        public string Decifra(string texto)
        {
            try
            {
                using (var des = CriarAlgoritmo())
                using (var transformacao = des.CreateDecryptor())
                {
                    var buffer = Convert.FromBase64String(texto);
                    return Encoding.ASCII.GetString(transformacao.TransformFinalBlock(buffer, 0, buffer.Length));
                }
            }
            catch (Exception)
            {
                return "";
            }
        }

        private static TripleDESCryptoServiceProvider CriarAlgoritmo()
        {
            using (var md5 = new MD5CryptoServiceProvider())
            {
                return new TripleDESCryptoServiceProvider
                {
                    Key = md5.ComputeHash(Encoding.ASCII.GetBytes(Chave)),
                    Mode = CipherMode.ECB
                };
            }
        }
    }
}
