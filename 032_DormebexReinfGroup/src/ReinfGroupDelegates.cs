/*
 * Declares three handler types that share one sender-and-EventArgs signature for the group's
 * events.
 */
using System;

namespace Dormebex.ReinfGroup {
	public delegate void ValueChangedEventHandler(Object sender, EventArgs vcArgs);
    public delegate void PressedSelectEventHandler(Object sender, EventArgs vcArgs);
    public delegate void LoadFavoritesEventHandler(Object sender, EventArgs vcArgs);

}
