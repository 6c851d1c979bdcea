// Stand-in for WinRAR.exe as guncelleme runs it (found through the registry key
// HKEY_CLASSES_ROOT\WinRAR\Shell\Open\Command): "WinRAR X archive folder" extracts every entry of the archive, with its
// folders, into the folder, overwriting files that are there. It reads what SharpCompress reads (RAR, ZIP, 7z, tar).
// Backslashes in the paths are folder separators, as on Windows. Exit code 0, or 1 with the error on stderr.
using System;
using System.IO;
using SharpCompress.Archives;
using SharpCompress.Common;

namespace WinRAR
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length != 3 || !args[0].Equals("X", StringComparison.OrdinalIgnoreCase))
            {
                Console.Error.WriteLine("usage: WinRAR X archive folder");
                return 1;
            }
            try
            {
                string archive = Local(args[1]), folder = Local(args[2]);
                Directory.CreateDirectory(folder);
                using (var a = ArchiveFactory.Open(archive))
                    foreach (var entry in a.Entries)
                        if (!entry.IsDirectory)
                            entry.WriteToDirectory(folder, new ExtractionOptions { ExtractFullPath = true, Overwrite = true });
                return 0;
            }
            catch (Exception e)
            {
                Console.Error.WriteLine(e.Message);
                return 1;
            }
        }

        static string Local(string path) => Path.DirectorySeparatorChar == '/' ? path.Replace('\\', '/') : path;
    }
}
