// Stand-in for the COM interop of the Windows Script Host object model (IWshRuntimeLibrary): WshShell.CreateShortcut
// and IWshShortcut. Not a real Windows shortcut (.lnk): the shortcut records its properties and Save writes them as
// a small text file ("Key=Value" lines) at the shortcut's path.
using System;
using System.IO;
using System.Text;

namespace IWshRuntimeLibrary
{
    public interface IWshShortcut
    {
        string FullName { get; }
        string TargetPath { get; set; }
        string Arguments { get; set; }
        string Description { get; set; }
        string WorkingDirectory { get; set; }
        string IconLocation { get; set; }
        int WindowStyle { get; set; }
        void Save();
    }

    public class WshShell
    {
        public object CreateShortcut(string PathLink) => new WshShortcut(PathLink);
    }

    public class WshShellClass : WshShell { }

    internal class WshShortcut : IWshShortcut
    {
        public WshShortcut(string path) { FullName = path; }
        public string FullName { get; }
        public string TargetPath { get; set; } = "";
        public string Arguments { get; set; } = "";
        public string Description { get; set; } = "";
        public string WorkingDirectory { get; set; } = "";
        public string IconLocation { get; set; } = "";
        public int WindowStyle { get; set; } = 1;

        public void Save()
        {
            var text = new StringBuilder()
                .AppendLine("[Shortcut]")
                .AppendLine("TargetPath=" + TargetPath)
                .AppendLine("Arguments=" + Arguments)
                .AppendLine("Description=" + Description)
                .AppendLine("WorkingDirectory=" + WorkingDirectory)
                .AppendLine("IconLocation=" + IconLocation)
                .AppendLine("WindowStyle=" + WindowStyle);
            File.WriteAllText(FullName, text.ToString(), Encoding.UTF8);
        }
    }
}
