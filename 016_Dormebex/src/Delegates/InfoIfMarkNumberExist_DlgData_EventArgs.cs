/*
 * Event payload pairing an integer MarkNumber with a MarkNumberExist flag, both set by the
 * constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class InfoIfMarkNumberExist_DlgData_EventArgs : EventArgs
	{
		public int MarkNumber;
		public bool MarkNumberExist;

		public InfoIfMarkNumberExist_DlgData_EventArgs(int _MarkNumber, bool _MarkNumberExist) 
		{
			MarkNumber = _MarkNumber;
			MarkNumberExist = _MarkNumberExist;
		}
	}
}
