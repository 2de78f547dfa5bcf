using System;
using System.IO;

namespace Mivorio.Empresarial.Utilitarios.Recursos
{
    /// <summary>
    /// Creates, checks and deletes text files; ApiBase keeps its local copies through it.
    /// </summary>
    public interface ILeitorArquivo
    {
        GravadorArquivoTexto CriarArquivo(string caminho);

        bool VerificarExistencia(string caminho);

        void Excluir(string caminho);
    }

    /// <summary>
    /// ILeitorArquivo over the file system. CriarArquivo creates the file's folder when it is
    /// missing and overwrites an existing file.
    /// </summary>
    public class LeitorArquivoTexto : ILeitorArquivo
    {
        public GravadorArquivoTexto CriarArquivo(string caminho)
        {
            var pasta = Path.GetDirectoryName(caminho);

            if (!string.IsNullOrEmpty(pasta))
            {
                Directory.CreateDirectory(pasta);
            }

            return new GravadorArquivoTexto(new StreamWriter(caminho, false));
        }

        public bool VerificarExistencia(string caminho)
        {
            return File.Exists(caminho);
        }

        public void Excluir(string caminho)
        {
            File.Delete(caminho);
        }
    }

    /// <summary>
    /// An open text file; each GravarLinha writes one line. Dispose closes the file.
    /// </summary>
    public class GravadorArquivoTexto : IDisposable
    {
        private readonly TextWriter _escritor;

        public GravadorArquivoTexto(TextWriter escritor)
        {
            _escritor = escritor;
        }

        public void GravarLinha(string linha)
        {
            _escritor.WriteLine(linha);
        }

        public void Dispose()
        {
            _escritor.Dispose();
        }
    }
}
