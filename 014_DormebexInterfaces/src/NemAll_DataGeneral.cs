using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Summary description for NemAll_DataGeneral.
	/// </summary>
	public class NemAll_DataGeneral
	{
		private const string	NemAll_DataGeneral_DLL = "NemAll_DataGeneral20.dll";

		/// <summary>
		/// No calling convention is given, so the platform default applies. ExactSpelling false
		/// lets the loader also try a suffixed entry-point name.
		/// </summary>
		[DllImport(NemAll_DataGeneral_DLL, ExactSpelling = false)]
		private extern static int klgaln();
		public static int GetActualLayerNumber()
		{
			if(mallpl.IsDormerioStartDone())
			{
				return klgaln();
			}
			else
			{
				// When the host is not started the layer number is 0, so 0 can also mean no host.
				return 0;
			}
		}

		/// <summary>
		/// Name of a trade (Gewerk) by its number. Without the host's trade catalogue the name is
		/// "Gewerk" and the number.
		/// </summary>
		public string TradingName(int gewerk)
		{
			return "Gewerk " + gewerk;
		}
	}
}
