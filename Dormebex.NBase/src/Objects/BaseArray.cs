using System;
using System.Collections;
using System.Drawing;

namespace Dormebex.NBase.Objects
{
	/// <summary>
	/// The objects of a document, in drawing order: later objects are drawn over earlier ones.
	/// </summary>
	public class BaseArray : ArrayList
	{
		public BaseArray()
		{
		}

		public void Draw(Graphics Graphics, float fZoom)
		{
			foreach (CBase Base in this)
				Base.Draw(Graphics, fZoom);
		}

		public void DrawFilling(Graphics Graphics, float fZoom)
		{
			foreach (CBase Base in this)
				Base.DrawFilling(Graphics, fZoom);
		}

		/// <summary>
		/// Returns the index of the topmost object (the last drawn) that point picks, with Base
		/// set to what that object reports; -1 with Base null when none does.
		/// </summary>
		public int GetSelected(Point point, int Tol, int Flags, ref CBase Base)
		{
			for (int i = Count - 1; i >= 0; i--)
			{
				if (((CBase)this[i]).GetSelected(point, Tol, Flags, ref Base) >= 0)
					return i;
			}
			Base = null;
			return -1;
		}
	}
}
