// Stands in for DATEV's KrStapV.exe, the program in the DATEV program folder that reads exported
// DATEV files into DATEV's accounting (005's DatevLoad starts it as
// "KrStapV.exe" -p"<export folder>" -l"<protocol folder>" -d"<file1>";"<file2>"). DATEV cannot be had here.
// The stand-in takes its arguments and writes what it was given to KrStapV.log beside itself; then, as
// the real program does, it writes the protocol KRSVPROT.HTM into the protocol folder, one entry per
// named file: "wurde verarbeitet" when the file is in the export folder and starts like a DATEV file
// (EXTF or DTVF header), otherwise "wurde nicht verarbeitet". Nothing is imported anywhere.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace EM3.Stubs.KrStapV
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            string exportFolder = null, protocolFolder = null;
            var files = new List<string>();
            foreach (string arg in args)
            {
                if (arg.Length < 2 || arg[0] != '-') continue;
                string value = arg.Substring(2).Trim().Trim('"');
                switch (char.ToLowerInvariant(arg[1]))
                {
                    case 'p': exportFolder = value; break;
                    case 'l': protocolFolder = value; break;
                    case 'd':
                        files.AddRange(arg.Substring(2).Split(';').Select(f => f.Trim().Trim('"')).Where(f => f.Length > 0));
                        break;
                }
            }

            string self = typeof(Program).Assembly.Location;
            var log = new StringBuilder();
            log.AppendLine($"{DateTime.Now:yyyy-MM-dd HH:mm:ss} KrStapV (stand-in) called");
            log.AppendLine("  command line: " + Environment.CommandLine);
            for (int i = 0; i < args.Length; i++)
                log.AppendLine($"  argument {i + 1}: {args[i]}");
            log.AppendLine("  export folder (-p): " + (exportFolder ?? "(none)"));
            log.AppendLine("  protocol folder (-l): " + (protocolFolder ?? "(none)"));
            log.AppendLine("  files (-d): " + string.Join("; ", files));
            File.AppendAllText(Path.Combine(Path.GetDirectoryName(self), "KrStapV.log"), log.ToString(), Encoding.UTF8);

            if (string.IsNullOrEmpty(protocolFolder) || !Directory.Exists(protocolFolder))
                return 2;
            WriteProtocol(Path.Combine(protocolFolder, "KRSVPROT.HTM"), exportFolder ?? protocolFolder, files);
            return 0;
        }

        private static void WriteProtocol(string protocolFile, string exportFolder, List<string> files)
        {
            var html = new StringBuilder();
            html.AppendLine("<html><head><title>Protokoll KrStapV</title></head><body>");
            html.AppendLine($"<p>Protokoll vom {DateTime.Now:dd.MM.yyyy HH:mm:ss}</p>");
            html.AppendLine("<table>");
            html.AppendLine("<tr><th>Datei</th></tr><tr><th>Verarbeitungsstatus</th></tr>");
            foreach (string file in files)
            {
                html.AppendLine($"<tr><td>{file}</td></tr>");
                html.AppendLine($"<tr><td>{(IsDatevFile(Path.Combine(exportFolder, file)) ? "wurde verarbeitet" : "wurde nicht verarbeitet")}</td></tr>");
            }
            html.AppendLine("</table></body></html>");
            File.WriteAllText(protocolFile, html.ToString(), Encoding.GetEncoding(1252));
        }

        private static bool IsDatevFile(string path)
        {
            if (!File.Exists(path)) return false;
            using (var reader = new StreamReader(path, Encoding.GetEncoding(1252)))
            {
                string first = reader.ReadLine() ?? "";
                return first.StartsWith("\"EXTF\"") || first.StartsWith("EXTF") || first.StartsWith("\"DTVF\"") || first.StartsWith("DTVF");
            }
        }
    }
}
