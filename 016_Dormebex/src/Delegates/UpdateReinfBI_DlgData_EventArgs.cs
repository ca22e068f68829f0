/*
 * Event payload carrying a signed PosNr, the unsigned StGuete and BiegFDarstel values and the
 * BiegFSpiegeln flag, each copied from the constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class UpdateReinfBI_DlgData_EventArgs : EventArgs
	{
		public int PosNr;
		public uint StGuete;
		public uint BiegFDarstel;
		public bool BiegFSpiegeln;
		
		public UpdateReinfBI_DlgData_EventArgs(int _posNr, uint _stGuete, uint _biegFDarstel, bool _biegFSpiegeln) 
		{
			PosNr = _posNr;
			StGuete = _stGuete;
			BiegFDarstel = _biegFDarstel;
			BiegFSpiegeln = _biegFSpiegeln;
		}
	}
}
