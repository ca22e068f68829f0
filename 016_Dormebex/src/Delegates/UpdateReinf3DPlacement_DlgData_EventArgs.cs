/*
 * Event payload with a PlacmntFrom and PlacmntTo pair of doubles, the PlacmntDirection and
 * RnfDescription flags, and an unsigned n3DPlacmnt value, all set by the constructor.
 */
using System;

namespace Dormebex.Delegates
{
	public class UpdateReinf3DPlacement_DlgData_EventArgs : EventArgs
	{
		public double PlacmntFrom;
		public double PlacmntTo;
		public bool PlacmntDirection;
		public bool RnfDescription;
		public uint n3DPlacmnt;
		
		public UpdateReinf3DPlacement_DlgData_EventArgs(double _plcFrom, double _plcTo, bool _plcDirection, bool _rnfDescr, uint _3Dplc) 
		{
			PlacmntFrom = _plcFrom;
			PlacmntTo = _plcTo;
			PlacmntDirection = _plcDirection;
			RnfDescription = _rnfDescr;
			n3DPlacmnt = _3Dplc;
		}
	}
}
