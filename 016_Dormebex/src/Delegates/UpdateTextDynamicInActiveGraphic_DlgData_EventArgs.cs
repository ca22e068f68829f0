/*
 * Event payload naming an SVG_ID and a Text_ID, together with the NewText string, all set by the
 * constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class UpdateTextDynamicInActiveGraphic_DlgData_EventArgs : EventArgs
	{
		public string SVG_ID;
		public string Text_ID;
		public string NewText;

		public UpdateTextDynamicInActiveGraphic_DlgData_EventArgs(string _svgid, string _textid, string _text) 
		{
			SVG_ID = _svgid;
			Text_ID = _textid;
			NewText = _text;
		}
	}
}
