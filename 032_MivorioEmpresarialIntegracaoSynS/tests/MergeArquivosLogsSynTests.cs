/*
 * Checks that MergeArquivosLogsSyn.Merge joins the IntegracaoSyn_ files of a folder into one
 * output file. Every A line comes before every B line and the rest follow, while empty lines and
 * the merged source files are dropped.
 */
using System;
using System.IO;
using Mivorio.Empresarial.IntegracaoSyn;
using Xunit;

namespace MivorioEmpresarialIntegracaoSynS.Tests
{
    public class MergeArquivosLogsSynTests
    {
        [Fact]
        public void JuntaOsArquivosComOsSegmentosAEBPrimeiro()
        {
            var pasta = Path.Combine(Path.GetTempPath(), "syn-merge-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(pasta);
            try
            {
                File.WriteAllLines(Path.Combine(pasta, "IntegracaoSyn_1-3-2024_1"), new[] { "C;nota 1", "B;produto 1", "A;pessoa 1" });
                File.WriteAllLines(Path.Combine(pasta, "IntegracaoSyn_2-3-2024_2"), new[] { "", "B;produto 2", "a;minúsculo", "A;pessoa 2" });
                // This file is not named IntegracaoSyn_, so it is neither merged nor removed.
                File.WriteAllText(Path.Combine(pasta, "outro.txt"), "A;fora");

                MergeArquivosLogsSyn.Merge("final.txt", pasta);

                var linhas = File.ReadAllLines(Path.Combine(pasta, "final.txt"));
                // Three lines come from each source file with the empty line left out; the
                // lowercase a line does not count as segment A.
                Assert.Equal(6, linhas.Length);
                // The test does not fix the order inside a segment, so each pair is compared
                // sorted.
                Assert.Equal(new[] { "A;pessoa 1", "A;pessoa 2" }, new[] { linhas[0], linhas[1] }.Ordenadas());
                Assert.Equal(new[] { "B;produto 1", "B;produto 2" }, new[] { linhas[2], linhas[3] }.Ordenadas());
                Assert.Equal(new[] { "C;nota 1", "a;minúsculo" }, new[] { linhas[4], linhas[5] }.Ordenadas());
                Assert.Equal(new[] { "final.txt", "outro.txt" }, Array.ConvertAll(Directory.GetFiles(pasta), Path.GetFileName).Ordenadas());
            }
            finally
            {
                Directory.Delete(pasta, true);
            }
        }
    }

    internal static class Ordenacao
    {
        /// <summary>
        /// Sorts a copy ordinally, leaving the given array untouched.
        /// </summary>
        public static string[] Ordenadas(this string[] valores)
        {
            var copia = (string[])valores.Clone();
            Array.Sort(copia, StringComparer.Ordinal);
            return copia;
        }
    }
}
