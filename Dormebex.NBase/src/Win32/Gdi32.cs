using System;
using System.Runtime.InteropServices;

namespace Dormebex.NBase.Win32
{
	/// <summary>
	/// The GDI calls a view uses to draw a rubber band straight onto its device context.
	/// </summary>
	public class Gdi32
	{
		/// <summary>Sets the raster mode (6 is R2_NOT) and returns the previous one.</summary>
		[DllImport("gdi32.dll")]
		public static extern int SetROP2(IntPtr hdc, int fnDrawMode);

		/// <summary>Returns a stock object (5 is NULL_BRUSH).</summary>
		[DllImport("gdi32.dll")]
		public static extern IntPtr GetStockObject(int fnObject);

		[DllImport("gdi32.dll")]
		public static extern IntPtr SelectObject(IntPtr hdc, IntPtr hgdiobj);

		[DllImport("gdi32.dll")]
		public static extern bool Rectangle(IntPtr hdc, int nLeftRect, int nTopRect, int nRightRect, int nBottomRect);
	}

	/// <summary>
	/// The C run-time's floating-point reset.
	/// </summary>
	public class Msvcr70
	{
		[DllImport("msvcr70.dll", EntryPoint = "_fpreset", CallingConvention = CallingConvention.Cdecl)]
		public static extern void ResetFPU();
	}
}
