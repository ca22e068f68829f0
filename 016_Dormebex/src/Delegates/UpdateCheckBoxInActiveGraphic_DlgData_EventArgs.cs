/*
 * Event payload naming an SVG_ID and a CheckBox_ID as strings, with BoolValue held as an int, not
 * a bool.
 */
using System;

namespace Dormebex.Delegates
{
	public class UpdateCheckBoxInActiveGraphic_DlgData_EventArgs : EventArgs
	{
		public string SVG_ID;
		public string CheckBox_ID;
		public int BoolValue;

		public UpdateCheckBoxInActiveGraphic_DlgData_EventArgs(string _svgid, string _chbid, int _value) 
		{
			SVG_ID = _svgid;
			CheckBox_ID = _chbid;
			BoolValue = _value;
		}
	}
}
