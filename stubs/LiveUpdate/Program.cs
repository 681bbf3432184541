// Stand-in for LiveUpdate.exe, the outside installer that part 003 starts from the update package:
//   LiveUpdate.exe "<main exe>" "<app.zip or folder>" "<version>" "<x64 0|1>" "1" "<incremental 0|1>" ["<type>"]
// It writes its arguments, one a line, to LiveUpdate.args beside itself, and unpacks the package
// file (app.zip) into the main exe's folder, replacing what is there.
using System;
using System.IO;
using System.IO.Compression;

static class Program
{
    static int Main(string[] args)
    {
        string here = AppDomain.CurrentDomain.BaseDirectory;
        File.WriteAllLines(Path.Combine(here, "LiveUpdate.args"), args);
        if (args.Length < 2 || !File.Exists(args[1]))
        {
            return 1;
        }
        string target = Path.GetDirectoryName(Path.GetFullPath(args[0]));
        using (ZipArchive zip = ZipFile.OpenRead(args[1]))
        {
            foreach (ZipArchiveEntry entry in zip.Entries)
            {
                string file = Path.GetFullPath(Path.Combine(target, entry.FullName));
                if (!file.StartsWith(target + Path.DirectorySeparatorChar) || entry.Name.Length == 0)
                {
                    continue;
                }
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                entry.ExtractToFile(file, true);
            }
        }
        return 0;
    }
}
