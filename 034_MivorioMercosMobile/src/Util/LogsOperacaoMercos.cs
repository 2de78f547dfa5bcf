/*
 * Appends one line, prefixed with the 12-hour time and AM/PM, to a per-day text file inside a
 * folder under the application base directory, creating the folder when it is missing.
 */
using System;
using System.IO;

namespace Mivorio.MercosMobile.Util
{
    public static class LogsOperacaoMercos
    {



        public static void GerarLog(string descricaoLog, string nomePasta = "Logs")
        {
            string pastaLogs = AppDomain.CurrentDomain.BaseDirectory + nomePasta + "\\";
            // Slashes in the short date are replaced with underscores so the date can be part of
            // the file name.
            string nomeLog = "logIntegracao_mercos" + DateTime.Now.ToShortDateString().Replace("/", "_") + ".txt";
            string descricao = "[" + DateTime.Now.ToString("h:mm:ss tt") + "] " + descricaoLog + " ";

            if (!Directory.Exists(pastaLogs))
            {
                Directory.CreateDirectory(pastaLogs);
            }

            File.AppendAllText(pastaLogs + nomeLog, descricao + Environment.NewLine);

        }



    }
}
