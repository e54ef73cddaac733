// Stand-in for the maker's self-contained update installer, the file the update listing names
// (www/updates/CalviTorRealWeatherSetup.exe of stubs/WebServices, which serves this program's build there). The
// client downloads it and starts it with two arguments, the language key and the install folder, then ends. The real
// installer updates the program in that folder; this one records the two arguments on its console and in the file
// UpdateSetup.txt in that folder ("language=<key>", "folder=<folder>"), and ends.
//
// Start:  mono UpdateSetup.exe <language key> <install folder>
using System;
using System.IO;

namespace UpdateSetup
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            if (args.Length != 2)
            {
                Console.Error.WriteLine("usage: UpdateSetup.exe <language key> <install folder>");
                return 1;
            }
            string[] record = { "language=" + args[0], "folder=" + args[1] };
            foreach (string line in record) Console.WriteLine(line);
            File.WriteAllLines(Path.Combine(args[1], "UpdateSetup.txt"), record);
            return 0;
        }
    }
}
