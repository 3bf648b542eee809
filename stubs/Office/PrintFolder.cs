// Stands in for Microsoft Office: the printer. Instead of a sheet of paper, each print-out is a new
// text file in the folder that the appSettings key CartellaStampe names, so it can be read back.
using System;
using System.Configuration;
using System.IO;
using System.Threading;

namespace OfficeStandIn
{
    internal static class PrintFolder
    {
        private static int counter;

        public static void Print(string text)
        {
            string folder = ConfigurationManager.AppSettings["CartellaStampe"]
                ?? throw new ConfigurationErrorsException("appSettings key CartellaStampe is missing");
            Directory.CreateDirectory(folder);
            string stamp = DateTime.Now.ToString("yyyyMMdd-HHmmss-fff");
            while (true)
            {
                string path = Path.Combine(folder, stamp + "-" + Interlocked.Increment(ref counter) + ".txt");
                try
                {
                    using (var file = new FileStream(path, FileMode.CreateNew))
                    using (var writer = new StreamWriter(file))
                        writer.Write(text);
                    return;
                }
                catch (IOException) when (File.Exists(path))
                {
                    // Another print took this name first: try the next number.
                }
            }
        }
    }
}
