/*
 * Event payload with two public flags, CreatModificationModus and EndCreatModificationModus, each
 * set from the matching constructor argument and writable afterwards.
 */
using System;

namespace Dormebex.Delegates
{
	public class InfoAboutModificationsTyp_DlgData_EventArgs : EventArgs
	{
		public bool CreatModificationModus;
		public bool EndCreatModificationModus;

		public InfoAboutModificationsTyp_DlgData_EventArgs(bool _CreatModificationModus, bool _EndCreatModificationModus) 
		{
			EndCreatModificationModus = _EndCreatModificationModus;
			CreatModificationModus = _CreatModificationModus;
		}
	}
}
