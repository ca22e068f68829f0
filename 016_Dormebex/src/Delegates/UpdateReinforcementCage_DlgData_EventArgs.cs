/*
 * Event payload holding an unsigned UpdateTyp and an InputCanceled flag, both set by the
 * constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class UpdateReinforcementCage_DlgData_EventArgs : EventArgs
	{
		public uint UpdateTyp;
		public bool InputCanceled;

		public UpdateReinforcementCage_DlgData_EventArgs(uint _typ, bool _InputCanceled) 
		{
			UpdateTyp = _typ;
			InputCanceled = _InputCanceled;
		}
	}
}
