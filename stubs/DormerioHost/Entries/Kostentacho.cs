// Host entry of the cost chart: starts 003's Kostentacho export on a quantity file, as the host
// does, feeds it a changed file if one is given, and waits until the chart is closed.
// Start: mono DormerioHost.exe Kostentacho <quantities.xml> [changed quantities.xml]
using System;
using System.IO;
using System.Threading;
using Microsoft.Win32;

namespace DormerioHost
{
	static partial class Entries
	{
		public static unsafe int Kostentacho(string[] args)
		{
			if (args.Length == 0)
			{
				Console.WriteLine("usage: Kostentacho <quantities.xml> [changed quantities.xml]");
				return 1;
			}
			string file = Path.GetFullPath(args[0]);
			string changed = args.Length > 1 ? Path.GetFullPath(args[1]) : null;
			// The chart keeps its settings (KTacho.resources) in the host's USR folder: outside the
			// host that is the working folder, so it is set to <DataPath>/USR of the installer's keys.
			string dataPath = Registry.GetValue(@"HKEY_CURRENT_USER\Software\Dormebex\Dormerio\2008.0\InstallRoot", "DataPath", null) as string;
			if (dataPath != null)
				Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(dataPath, "USR")).FullName;

			ElraRenParameter parameter = new ElraRenParameter { hWndParent = null, scaleX = 1, scaleY = 1 };
			int ret = global::Kostentacho.Start(&parameter, file);
			Console.WriteLine("Kostentacho started: " + ret);
			if (ret == 0 && changed != null)
			{
				Thread.Sleep(2000);
				Console.WriteLine("Kostentacho updated: " + global::Kostentacho.Update(changed));
			}
			ret = global::Kostentacho.Wait();
			Console.WriteLine("Kostentacho closed: " + ret);
			return ret;
		}
	}
}
