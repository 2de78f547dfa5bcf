using System.IO;
using System.IO.Compression;

namespace Mivorio.Empresarial.Utilitarios
{
    /// <summary>Zips a folder of the program's files, as the NFS-e JSON export hands them to the user.</summary>
    public static class UtilitarioZip
    {
        /// <summary>Zips the folder <paramref name="pasta"/> under <paramref name="caminho"/> into <paramref name="nomeArquivo"/>.zip beside it, replacing an older one.</summary>
        public static void ZiparPasta(string nomeArquivo, string pasta, string caminho)
        {
            var destino = Path.Combine(caminho, nomeArquivo + ".zip");
            if (File.Exists(destino)) File.Delete(destino);
            ZipFile.CreateFromDirectory(Path.Combine(caminho, pasta), destino);
        }
    }
}
