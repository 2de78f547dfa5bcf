/*
 * Writes text to a named file in a fixed folder, creating the folder first and overwriting any
 * existing file with that name.
 */
using System.IO;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
	class Log {
		public void SaveLog(string text, string fileName) {
			var path = @"C:\inetpub\wwwroot\WsFiles\";
			if (!Directory.Exists(path)) {
				Directory.CreateDirectory(path);
			}

			File.WriteAllText(path + fileName, text);

		}
	}
}
