/*
 * Event payload holding two flags, AutoHide and AlowDocking, set once by the constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class EnterLeavePaletteEventArgs : EventArgs
	{
		public bool AutoHide;
		public bool AlowDocking;
		
		public EnterLeavePaletteEventArgs(bool _autoHide, bool _alowDocking) 
		{
			AutoHide = _autoHide;
			AlowDocking = _alowDocking;
		}
	}
}
