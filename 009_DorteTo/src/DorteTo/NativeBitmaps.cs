using System;

namespace DorteTo
{
	/// <summary>
	/// The host's bitmap container, reached through Module1. Like the wrappers of
	/// Dormebex.Interfaces it asks the host first whether it is running: outside the host there is
	/// no container and no bitmap (IntPtr.Zero), which the callers already handle.
	/// </summary>
	internal static unsafe class NativeBitmaps
	{
		public static NA_BitmapContainer* GetBitmapContainer()
		{
			if (!Dormebex.Interfaces.mallpl.IsDormerioStartDone())
				return null;
			return Module1.GetBitmapContainer();
		}

		/// <summary>
		/// Returns a GDI bitmap handle the caller deletes with DeleteObject.
		/// </summary>
		public static IntPtr GetBitmap(NA_BitmapContainer* container, uint bitmapId, NA_BitmapSize size, uint backColor, int color16)
		{
			if (container == null)
				return IntPtr.Zero;
			return (IntPtr)Module1.LoadBitmap(container, bitmapId, size, backColor, color16);
		}
	}
}
