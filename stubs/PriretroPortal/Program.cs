// Console start of the Priretro portal stand-in (see PriretroPortalServer.cs): serves the suppliers of a
// text file (one a line: Name1;Name2;Name3) to the given user until Enter is pressed.
//   mono PriretroPortal.exe <port> <user> <password> <suppliers.txt>
using System;
using System.IO;
using System.Text;

namespace EM3.Stubs.PriretroPortal
{
	internal static class Program
	{
		private static int Main(string[] args)
		{
			if (args.Length != 4)
			{
				Console.Error.WriteLine("usage: PriretroPortal <port> <user> <password> <suppliers.txt>");
				return 2;
			}
			using (PriretroPortalServer server = new PriretroPortalServer(args[1], args[2]))
			{
				foreach (string line in File.ReadAllLines(args[3], Encoding.UTF8))
				{
					if (line.Trim() == "") continue;
					string[] names = (line + ";;").Split(';');
					server.AddSupplier(names[0], names[1], names[2]);
				}
				Console.WriteLine("PRIRETRO_PORTAL_ROOTURL=" + server.Start(int.Parse(args[0])).AbsoluteUri.TrimEnd('/'));
				Console.ReadLine();
			}
			return 0;
		}
	}
}
