/*
 * Merges every file in the given directory whose name starts with "IntegracaoSyn_" into one output
 * file, and deletes each source file once it has been read. Lines are grouped by their first
 * character: all lines starting with 'A' come first, then those starting with 'B', then all
 * others, and each group keeps the order in which it was read. The three lists are static, so
 * every call to Merge works on the same lists, which is why Merge clears them before doing
 * anything else.
 */
using System.Collections.Generic;
using System.IO;

namespace Mivorio.Empresarial.IntegracaoSyn
{
    public static class MergeArquivosLogsSyn
    {
        private static List<string> _segmentoA = new List<string>();
        private static List<string> _segmentoB = new List<string>();
        private static List<string> _outrosSegmentos = new List<string>();

        public static void Merge(string nomeArquivoFinal, string diretorioArquivo)
        {
            // The lists are cleared before the arguments are checked, so a call with bad arguments
            // still leaves them empty.
            LimparSegmentos();

            // A null or blank name or directory makes the call return silently, without creating,
            // deleting or writing any file.
            if (!ValidarParametros(nomeArquivoFinal, diretorioArquivo))
                return;

            string outputFile = Path.Combine(diretorioArquivo, nomeArquivoFinal);

            ValidarDiretorio(diretorioArquivo);

            // The old output is deleted before the source files are read, so an earlier result
            // whose name starts with "IntegracaoSyn_" is not merged into itself.
            LimparArquivoAnterior(outputFile);

            ProcessarArquivos(diretorioArquivo);

            EscreverSegmentos(outputFile);
        }

        private static void LimparSegmentos()
        {
            _segmentoA.Clear();
            _segmentoB.Clear();
            _outrosSegmentos.Clear();
        }

        private static bool ValidarParametros(string nomeArquivoFinal, string diretorioArquivo)
        {
            return !string.IsNullOrWhiteSpace(nomeArquivoFinal) && !string.IsNullOrWhiteSpace(diretorioArquivo);
        }

        private static void ValidarDiretorio(string diretorioArquivo)
        {
            if (!Directory.Exists(diretorioArquivo))
                Directory.CreateDirectory(diretorioArquivo);
        }

        private static void LimparArquivoAnterior(string outputFile)
        {
            if (File.Exists(outputFile))
                File.Delete(outputFile);
        }

        private static void ProcessarArquivos(string directoryPath)
        {
            foreach (string filePath in Directory.GetFiles(directoryPath, "IntegracaoSyn_*"))
            {
                SepararSegmentos(filePath);
                // The file is deleted only after it has been read completely. If reading throws,
                // the file stays on disk and the remaining files are not processed.
                File.Delete(filePath); // Excluir o arquivo após o processamento.
            }
        }

        private static void SepararSegmentos(string filePath)
        {
            using (StreamReader reader = new StreamReader(filePath))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    // Empty and whitespace-only lines are dropped, which also means line[0] below
                    // always exists.
                    if (string.IsNullOrWhiteSpace(line))
                        continue;

                    // Only the very first character decides the group, so " A123" goes to the
                    // other segments because it starts with a space.
                    switch (line[0])
                    {
                        case 'A':
                            _segmentoA.Add(line);
                            break;
                        case 'B':
                            _segmentoB.Add(line);
                            break;
                        default:
                            _outrosSegmentos.Add(line);
                            break;
                    }
                }
            }
        }

        private static void EscreverSegmentos(string outputFile)
        {
            // The writer creates a new file here, because any previous output was already deleted.
            using (StreamWriter arquivoSaida = new StreamWriter(outputFile))
            {
                EscreverArquivo(arquivoSaida, _segmentoA);
                EscreverArquivo(arquivoSaida, _segmentoB);
                EscreverArquivo(arquivoSaida, _outrosSegmentos);
            }
        }

        private static void EscreverArquivo(StreamWriter arquivoSaida, List<string> segmentos)
        {
            segmentos.ForEach(x => arquivoSaida.WriteLine(x));
        }
    }
}
