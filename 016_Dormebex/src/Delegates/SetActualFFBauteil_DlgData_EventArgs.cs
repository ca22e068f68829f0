/*
 * Event payload holding one unsigned value, FFBautInitTyp, set by the constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class SetActualFFBauteil_DlgData_EventArgs : EventArgs
	{
		public uint FFBautInitTyp;
		
		public SetActualFFBauteil_DlgData_EventArgs(uint _ffbautinittyp) 
		{
			FFBautInitTyp = _ffbautinittyp;
		}
	}
}
