using Mivorio.Empresarial.Bibliotecas.Criptografias;

namespace Mivorio.Empresarial.Servico
{
    /// <summary>The passwords the branch keeps for outside services (CIDASC, SIGA), through the program's cipher (CriptografiaServico).</summary>
    public static class EncryptStringSample
    {
        public static string Encrypt(string texto) => new CriptografiaServico().Cifra(texto);

        public static string Decrypt(string texto) => new CriptografiaServico().Decifra(texto);
    }
}
