/*
 * Declares one native entry point in the host's Ingbau library: krstwb, called with stdcall, takes
 * a double and an int error value by reference.
 */
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Summary description for NemAll_Ingbau.
	/// </summary>
	public class NemAll_Ingbau
	{
		private const string	NemAll_Ingbau_DLL = "NemAll_Ingbau10.dll";

		[DllImport("NemAll_Ingbau10.dll", 
					   CallingConvention = System.Runtime.InteropServices.CallingConvention.StdCall)]
		public static extern void krstwb (ref double durchmesser, ref int ierr);
	}
}
